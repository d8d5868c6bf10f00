' Runs a timed word-grid game on one form: it draws the letter grid as labels, accepts the human's
' guesses, runs two computer players on background threads, then checks, scores and saves the
' round when the clock runs out. Settings.xml is read at load and drives grid size, durations,
' minimum word lengths, file names and the default player. The grid must exist before the tile
' labels are built, and tiles must be cleared at the old size before the grid size changes. After
' a game, CheckGuesses fills mHumanWords, CalculateScores hands both word lists to the Scores
' object, and ShowScore reads its points back.
Imports System.Xml

Public Class frmMain

#Region "Class Variables"
    ''' <summary>
    ''' Declared WithEvents so its HighScore event reaches mPlayerScores_HighScore.
    ''' </summary>
    Private WithEvents mPlayerScores As Scores
    Private mGrid As BoggleGrid
    Private mSize As Integer
    ''' <summary>
    ''' Tile labels are indexed (column, row) from 1; CreateGrid re-dimensions both arrays, so row
    ''' and column 0 stay Nothing.
    ''' </summary>
    Private lblLetter(1, 1) As Label
    Private lblScore(1, 1) As Label
    ''' <summary>
    ''' Per-tile count of how many profiled words pass through each tile, filled by CalcIncidence
    ''' and read by ShowIncidence.
    ''' </summary>
    Private mIncidenceScores(1, 1) As Integer
    Private mPlayers As PlayerProfiles
    Private WithEvents fWebLookup As WebBrowser
    ''' <summary>
    ''' Game length in seconds, because TimeKeeper ticks once a second; StartGame replaces this
    ''' starting value with the Duration setting for the grid size.
    ''' </summary>
    Private mGameLength As Integer = 64000
    Private mMinWordSize As Integer
    ''' <summary>
    ''' Seconds elapsed in the current game, reset by StartGame and advanced by TimeKeeper_Tick.
    ''' </summary>
    Private mTicker As Integer
    Private mCP(1) As CompiPlayer
    Private mCPindex As Integer
    Public mDict As Dictionary
    Private fDisplay As frmListDisplay
    Private mSettings As XmlDocument = New XmlDocument
    Private mDataConx As OleDb.OleDbConnection
    ''' <summary>
    ''' Tile path of the word being animated, indexed from 1, read tick by tick by PathTimer_Tick.
    ''' </summary>
    Private mPath() As BoggleGrid.TilePos
    Private mPathPos As Integer
    ''' <summary>
    ''' How many tiles behind the newest lit tile are switched back off, so with 1 two tiles glow at
    ''' a time.
    ''' </summary>
    Private mPathOverlap As Integer = 1
    Private mPaused As Boolean = False
    Private mHumanWords() As String
    Private mCompiWords() As String
    ''' <summary>
    ''' Keeps the human's guesses free of duplicates; AddWordToRTF shows a word only when Add
    ''' reports it as new.
    ''' </summary>
    Private mHumanGuess As New UniqueStringList
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Load & Unload"
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' InitialiseObjects builds the grid and its tiles, so the letters can only be shown after
        ' it returns.
        InitialiseObjects()
        mSize = mGrid.Size
        DisplayGrid()
    End Sub
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub
#End Region


#Region "Set up the game"
    ''' <summary>
    ''' Settings.xml is loaded first because every later step reads paths or values from it, and the
    ''' grid must be built before CreateGrid because the tile count comes from mGrid.Size.
    ''' </summary>
    Private Sub InitialiseObjects()
        ' Slot 0 is left empty; slots 1 and 2 hold the frequency files for the 4 and 5 grids.
        Dim WordFiles(2) As String
        Dim fSplash As New frmSplash
        Dim AppPath As String = System.AppDomain.CurrentDomain.BaseDirectory

        fSplash.Show()
        fSplash.Refresh()

        fSplash.ShowStatus("Creating the grid ...")
        HelpProvider1.HelpNamespace = AppPath & "Boggle.chm"

        mSettings.Load(AppPath & "Settings.xml")
        mSize = CInt(mSettings.SelectSingleNode("Settings/Display/DefaultGridSize").InnerText)
        TimeKeeper.Interval = 1000

        WordFiles(1) = AppPath & mSettings.SelectSingleNode("Settings/Grid[Size='4']/FrequencyFile").InnerText
        WordFiles(2) = AppPath & mSettings.SelectSingleNode("Settings/Grid[Size='5']/FrequencyFile").InnerText

        mGrid = New BoggleGrid(mSettings.SelectSingleNode("Settings/MonteCarloSimulation/FrequencyFile").InnerText, mSize, WordFiles)
        CreateGrid()

        fSplash.ShowStatus("Loading the dictionary ...")
        mDict = New Dictionary(mSettings.SelectSingleNode("Settings/Dictionary/Filename").InnerText, 12, 3)

        fSplash.ShowStatus("Creating primary computer player ...")
        mCP(0) = New CompiPlayer(mSettings.SelectSingleNode("Settings/Dictionary/Filename").InnerText, 6, 3)
        fSplash.ShowStatus("Creating secondary computer player ...")
        mCP(1) = New CompiPlayer(mSettings.SelectSingleNode("Settings/Dictionary/Filename").InnerText, 8, 7)

        ' Changing WindowState raises Resize, which rebuilds the tiles at the size that suits the
        ' new state.
        If mSettings.SelectSingleNode("Settings/Display/DefaultWindowState").InnerText = "Normal" Then
            Me.WindowState = FormWindowState.Normal
        Else
            Me.WindowState = FormWindowState.Maximized
        End If

        fSplash.Close()
        fSplash = Nothing

        EnableControls()
        ' Only builds the connection with its connection string; Scores, PlayerProfiles and the
        ' dialogs receive this same object.
        OpenConnection()
        mPlayerScores = New Scores(mDataConx, mSize)
        mPlayers = New PlayerProfiles(mDataConx)
        ' The player saved as default in Settings.xml becomes the selected player and is shown in
        ' the title bar.
        mPlayers.SelectedPlayer = mSettings.SelectSingleNode("Settings/Display/DefaultPlayer").InnerText
        Me.Text = "Boggle - " & mPlayers.SelectedPlayer

    End Sub

    Private Sub SaveSettings()
        mSettings.Save(System.AppDomain.CurrentDomain.BaseDirectory & "Settings.xml")
    End Sub

    Private Sub OpenConnection()
        mDataConx = New OleDb.OleDbConnection
        ' The database file is expected beside the executable, like Settings.xml and the help
        ' file.
        mDataConx.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.AppDomain.CurrentDomain.BaseDirectory & "Boggle.mdb"
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Resize can fire before InitialiseObjects has made the grid, so the rebuild is skipped
        ' until mGrid exists; after that the tiles are rebuilt at the sizes for the new window
        ' state.
        If Not mGrid Is Nothing Then RefreshView(mGrid.Size())
        Select Case Me.WindowState
            Case FormWindowState.Normal
                rtfGuesses.Width = 168
                ' Clearing the tab stops first makes the new single stop replace them; the stop
                ' sits at half the box width so PrintArray's two tab-separated columns line up.
                rtfGuesses.SelectionTabs = Nothing
                rtfGuesses.SelectionTabs = New Integer() {84}
            Case FormWindowState.Maximized
                rtfGuesses.Width = 368
                rtfGuesses.SelectionTabs = Nothing
                rtfGuesses.SelectionTabs = New Integer() {184}
        End Select
    End Sub

#End Region

#Region "Prepare the grid"
    Private Sub ClearGrid()
        Dim i, j As Integer
        ' Every tile shares the two fonts CreateGrid made, so they are released with the tiles.
        Dim LetterFont As Font = lblLetter(1, 1).Font, ScoreFont As Font = lblScore(1, 1).Font
        ' Loops over the current mSize, so this must run before mSize or the grid size is changed,
        ' or labels would be missed or indexed past the array.
        For i = 1 To mSize
            For j = 1 To mSize
                Me.Controls.Remove(lblLetter(i, j))
                lblLetter(i, j).Dispose()
                lblLetter(i, j) = Nothing
                Me.Controls.Remove(lblScore(i, j))
                lblScore(i, j).Dispose()
                lblScore(i, j) = Nothing
            Next j
        Next i
        LetterFont.Dispose()
        ScoreFont.Dispose()
    End Sub
    ''' <summary>
    ''' Builds a fresh set of tile labels at the current grid size, with tile and font sizes picked
    ''' by the window state; ClearGrid must already have removed any previous set.
    ''' </summary>
    Private Sub CreateGrid()
        Dim i, j, TileWidth, TileHeight As Integer
        Dim LetterFont, ScoreFont As Font
        Dim LetterSize, ScoreSize As Single

        mSize = mGrid.Size
        ReDim lblLetter(mSize, mSize)
        ReDim lblScore(mSize, mSize)

        Select Case Me.WindowState
            Case FormWindowState.Normal
                TileWidth = 45
                TileHeight = 54
                LetterSize = 25
                ScoreSize = 6.5
                rtfGuesses.Font = New Font("Verdana", 8)
            Case FormWindowState.Maximized
                TileWidth = 108
                TileHeight = 115
                LetterSize = 75
                ScoreSize = 8
                rtfGuesses.Font = New Font("Verdana", 13)
        End Select

        LetterFont = New Font("Lucida Console", LetterSize)
        ScoreFont = New Font("Arial", ScoreSize)
        For i = 1 To mSize
            For j = 1 To mSize
                lblLetter(i, j) = New Label
                Me.Controls.Add(lblLetter(i, j))
                With lblLetter(i, j)
                    ' Column i sets the horizontal place and row j the vertical one: in Normal
                    ' state tile (2,3) gets Left 70, Top 188 and a 42 by 51 face, leaving a
                    ' 3-pixel gap between tiles.
                    .Left = (i - 1) * TileWidth + 25
                    .Top = (j - 1) * TileHeight + 80
                    .Height = TileHeight - 3
                    .Width = TileWidth - 3
                    .BackColor = Color.Khaki
                    .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Font = LetterFont
                End With
                lblScore(i, j) = New Label
                Me.Controls.Add(lblScore(i, j))
                With lblScore(i, j)
                    .Left = (i - 1) * TileWidth + 26
                    ' Puts the score label in the bottom-left corner of its letter tile: for tile
                    ' (2,3) in Normal state the tile spans 188 to 239 and the score label starts
                    ' near 228 with a height near 10.
                    .Top = j * TileHeight + (78 - ScoreSize - 6)
                    .Height = ScoreSize + 3
                    .Width = 25
                    .BackColor = Color.Khaki
                    .BorderStyle = Windows.Forms.BorderStyle.None
                    .TextAlign = ContentAlignment.TopLeft
                    .ForeColor = Color.Red
                    .Font = ScoreFont
                End With
            Next j
        Next i
        ' A grid rebuilt during a pause, by a resize for example, stays hidden.
        SetGridVisible(Not mPaused)
    End Sub
    ''' <summary>
    ''' Writes the grid's letters onto the existing labels and blanks the score labels, sending them
    ''' behind the letters until ShowIncidence brings them forward.
    ''' </summary>
    Private Sub DisplayGrid()
        Dim i, j As Integer

        mSize = mGrid.Size
        For i = 1 To mSize
            For j = 1 To mSize
                lblLetter(i, j).Text = mGrid.ViewTile(i, j)
                lblScore(i, j).Text = ""
                lblScore(i, j).SendToBack()
            Next j
        Next i
    End Sub

    Private Sub SetGridVisible(ByVal State As Boolean)
        Dim i, j As Integer
        For i = 1 To mSize
            For j = 1 To mSize
                lblLetter(i, j).Visible = State
                lblScore(i, j).Visible = State
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Puts the form into playing mode: run and size changes are blocked, pause is allowed, and the
    ''' guess box is cleared and focused.
    ''' </summary>
    Private Sub DisableControls()
        mRun.Enabled = False
        tcRun.Enabled = False
        tcPause.Enabled = True
        mnuPause.Enabled = True
        tcSetSize.Enabled = False
        rtfGuesses.Text = ""
        tWord.Enabled = True
        tWord.Focus()
    End Sub
    ''' <summary>
    ''' Puts the form back into idle mode once a game ends or before the first one starts.
    ''' </summary>
    Private Sub EnableControls()
        mRun.Enabled = True
        tcRun.Enabled = True
        tcPause.Enabled = False
        mnuPause.Enabled = False
        tcSetSize.Enabled = True
        tWord.Enabled = False
        tSearchText.Focus()
    End Sub

    Private Sub RefreshView(ByVal Size As Integer)
        ' CreateGrid has tile sizes only for Normal and Maximized, so nothing is rebuilt while
        ' minimized.
        If Me.WindowState() = FormWindowState.Minimized Then Exit Sub
        ClearGrid()
        ' The old tiles are cleared at the old size first; only then do the grid and mSize take
        ' the new size.
        mGrid.Size = Size
        mSize = Size
        CreateGrid()
        DisplayGrid()
    End Sub

#End Region

#Region "Illuminating words"
    Public Sub IlluminateWord(ByVal Word As String)
        Try
            ' Tiles still lit by the path of an earlier word go back before its path is replaced.
            For Each Tile As Label In lblLetter
                ' Row and column 0 of the label array are never filled, so those Nothing entries
                ' are skipped.
                If Not Tile Is Nothing Then Tile.BackColor = Color.Khaki
            Next
            ' If TraceWord throws, the Catch shows its message in the status label and no path is
            ' animated.
            mPath = mGrid.TraceWord(Word)
            IlluminatePath(mPath)
            If mDict.Check(Word) Then
                lblTimeLeft.Text = "Word Valid"
            Else
                lblTimeLeft.Text = "Word not in dictionary"
            End If
        Catch ex As Exception
            lblTimeLeft.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Starts the animation of the path already stored in mPath; PathTimer_Tick reads the path from
    ''' mPathPos 1 onward.
    ''' </summary>
    Private Sub IlluminatePath(ByVal Path() As BoggleGrid.TilePos)
        PathTimer.Enabled = True
        PathTimer.Interval = 600
        mPathPos = 1
    End Sub
    ''' <summary>
    ''' Each tick lights tile mPathPos and turns off the tile mPathOverlap steps behind it. For a
    ''' 3-tile path with overlap 1: tick 1 lights 1; tick 2 lights 2 and clears 1; tick 3 lights 3
    ''' and clears 2; tick 4 clears 3 and stops the timer, about 2.4 seconds in all.
    ''' </summary>
    Private Sub PathTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PathTimer.Tick
        Dim Last As Integer = UBound(mPath)
        If mPathPos <= Last Then
            MarkTile(mPath(mPathPos))
        End If
        If mPathPos > mPathOverlap Then
            Dim Upd As Integer = mPathPos - mPathOverlap
            MarkTile(mPath(Upd), True)
            If Upd = Last Then
                ' The position is reset to 1 so a later word starts its animation from the first
                ' tile.
                PathTimer.Enabled = False
                mPathPos = 1
                Exit Sub
            End If
        End If
        mPathPos += 1
    End Sub
    Private Sub MarkTile(ByVal Pos As BoggleGrid.TilePos, Optional ByVal Reset As Boolean = False)
        If Reset Then
            lblLetter(Pos.X, Pos.Y).BackColor = Color.Khaki
        Else
            lblLetter(Pos.X, Pos.Y).BackColor = Color.Yellow
        End If
    End Sub
#End Region

#Region "Incidence Calc"
    ''' <summary>
    ''' Counts, for each tile, how many of the words in Array2Profile (read from index 1) pass
    ''' through it; words that share the tiles of "at" each add 1 to those tiles' counts.
    ''' </summary>
    Public Function CalcIncidence(ByVal Array2Profile() As String) As Boolean
        Dim Word As String
        Dim Path() As BoggleGrid.TilePos
        Dim i, j, x, y As Integer

        ' Re-dimensioning clears the counts of any earlier profile and matches the array to the
        ' current grid size.
        ReDim mIncidenceScores(mSize, mSize)
        For i = 1 To UBound(Array2Profile)
            Word = Array2Profile(i)
            Path = mGrid.TraceWord(Word)
            For j = 1 To UBound(Path)
                x = Path(j).X
                y = Path(j).Y
                mIncidenceScores(x, y) += 1
            Next j
        Next i
    End Function

    Public Sub ShowIncidence()
        Dim i, j As Integer

        For i = 1 To mSize
            For j = 1 To mSize
                lblScore(i, j).BringToFront()
                lblScore(i, j).Text = CStr(mIncidenceScores(i, j))
            Next j
        Next i
    End Sub
#End Region

#Region "Start the game"
    ''' <summary>
    ''' GameID 0 lets the grid generate a new game; a positive ID, passed from the high-score list,
    ''' replays that stored grid.
    ''' </summary>
    Private Sub StartGame(Optional ByVal GameID As Integer = 0)
        Dim mRow As Xml.XmlNode

        mGrid.Generate(GameID)
        DisplayGrid()
        mHumanGuess.Clear()
        DisableControls()

        ' The settings row is chosen by the current grid size, so a size with no Grid entry in
        ' Settings.xml fails here.
        mRow = mSettings.SelectSingleNode("Settings/Grid[Size='" & mSize & "']")
        mGameLength = CInt(mRow.SelectSingleNode("Duration").InnerText)
        mMinWordSize = CInt(mRow.SelectSingleNode("MinWordSize").InnerText)
        ' Only the first computer player's word lengths are tuned per grid size; the second keeps
        ' the values it was constructed with.
        Select Case mSize
            Case 4
                mCP(0).MinWordSize = 3
                mCP(0).MaxWordSize = 6
            Case 5
                mCP(0).MinWordSize = 4
                mCP(0).MaxWordSize = 6
        End Select
        mTicker = 0
        TimeKeeper.Enabled = True
        lblTimeLeft.Text = "Game Started"
        Me.Text = "Boggle - " & mPlayers.SelectedPlayer

        Try
            Dim myThread, myThread2 As System.Threading.Thread
            ' Both computer players run on their own threads against the same grid and game
            ' length, so the form stays responsive while they search; the second runs at lower
            ' priority.
            myThread = New System.Threading.Thread(AddressOf StartCompiPlayer)
            mCPindex = 0
            myThread.Priority = Threading.ThreadPriority.Normal
            myThread.Start()
            myThread2 = New System.Threading.Thread(AddressOf StartCompiPlayer2)
            mCPindex = 1
            myThread2.Priority = Threading.ThreadPriority.BelowNormal
            myThread2.Start()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Pause"
    ''' <summary>
    ''' Hiding the tiles keeps the grid from being studied while paused, and stopping TimeKeeper
    ''' freezes mTicker so the paused time is not counted.
    ''' </summary>
    Private Sub PauseToggle()
        If mPaused Then
            SetGridVisible(True)
            TimeKeeper.Enabled = True
            lblTimeLeft.Text = "Game restarted"
            mPaused = False
        Else
            SetGridVisible(False)
            TimeKeeper.Enabled = False
            lblTimeLeft.Text = "Game paused ..."
            mPaused = True
        End If
    End Sub
#End Region

#Region "Time keeping"
    Private Sub TimeKeeper_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeKeeper.Tick
        Dim TimeLeft As Integer
        Dim mThread As System.Threading.Thread

        mTicker += 1
        TimeLeft = mGameLength - mTicker
        ' Worked example with a 180-second game: ticks 175 to 179 leave 5 down to 1 seconds and
        ' beep, and tick 180 leaves 0 and ends the game.
        Select Case TimeLeft
            Case Is <= 0
                lblTimeLeft.Text = "Checking your guesses ..."
                EnableControls()
                TimeKeeper.Enabled = False

                ' The sound plays on its own thread so checking and scoring do not wait for it.
                mThread = New System.Threading.Thread(AddressOf PlaySound)
                mThread.Start()
                ' CheckGuesses returns the number of words it sorted into its four groups, so
                ' results are only saved when the human entered at least one word.
                If CheckGuesses() > 0 Then
                    SaveResults()
                End If
                lblTimeLeft.Text = "Game Over !   [ in " & mGameLength & " seconds ]"
                ' Scores must be calculated before ShowScore reads them and before SaveScore
                ' stores them under the grid's ID.
                CalculateScores()
                ShowScore()
                mPlayerScores.SaveScore(mGrid.ID)
            Case 1 To 5
                Beep()
                lblTimeLeft.Text = "Time left: " & TimeLeft & " sec"
            Case Else
                lblTimeLeft.Text = "Time left: " & TimeLeft & " sec"
        End Select
    End Sub
#End Region

#Region "Play sounds"
    Private Sub PlaySound()
        WinMM.PlayWavResource("GameOver.wav")
    End Sub
#End Region

#Region "EXTRESOURCES"
    Private Sub ShowSQLwindow()
        Dim fSQL As New frmSQLquery
        ' The query window works on the shared connection, which is closed when it is done.
        fSQL.Connection = mDataConx
        fSQL.Text = mDataConx.DataSource
        fSQL.ShowDialog()
        ' ShowDialog blocks until the query window closes, so the connection is closed only
        ' afterwards.
        mDataConx.Close()
    End Sub
#End Region

#Region "Calibrator"
    ''' <summary>
    ''' Times the first computer player on fresh grids of sizes 4 and 5; the k and x loops run once
    ''' each, so each size gets four timings with equal minimum and maximum word lengths from 2 to
    ''' 5.
    ''' </summary>
    Private Sub Calibrator()
        Dim i, j As Integer
        Dim StartTime As Double
        FileOpen(22, "C:\Documents and Settings\tallarex\My Documents\Visual Studio Projects\Boggle\PerfTest.txt", OpenMode.Output)
        PrintLine(22, CStr(Now()))
        For i = 4 To 5
            PrintLine(22)
            PrintLine(22, "_____________________________________________________________________")
            PrintLine(22, "Grid Size: " & i)
            PrintLine(22, "_____________________________________________________________________")

            For j = 2 To 5
                For k As Integer = j To j
                    PrintLine(22, "Min " & j & ", Max " & k)
                    For x As Integer = 1 To 1
                        Print(22, "  Run #" & x & " : ")
                        mGrid.Size = i
                        mGrid.Generate()
                        mCP(0).MinWordSize = j
                        mCP(0).MaxWordSize = k
                        StartTime = DateAndTime.Timer
                        ' Runs the player on the calling thread so the measured time covers its
                        ' whole search.
                        StartCompiPlayer()
                        PrintLine(22, CStr(DateAndTime.Timer - StartTime))
                    Next x
                Next k
            Next j
        Next i
        FileClose(22)
    End Sub
#End Region


#Region "Compi Player"
    Private Sub StartCompiPlayer()
        mCP(0).StartPlaying(mGrid, mGameLength, True, True)
    End Sub
    Private Sub StartCompiPlayer2()
        mCP(1).StartPlaying(mGrid, mGameLength, True, True)
    End Sub
#End Region

#Region "Dictionary Look-up"
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        FindHTMLpath()
    End Sub
    Private Sub FindHTMLpath()
        ' Opens a dictionary lookup of the fixed word "Test" in a new browser object.
        Dim www As New WebBrowser(Nothing)
        www.LookupWord("Test")
    End Sub
#End Region

#Region "Save results to DB"
    Private Sub SaveResults()
    End Sub
#End Region

#Region "ToolBar"

    Private Sub tbMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
        ' Toolbar buttons are told apart by their Tag text.
        Select Case e.Button.Tag
            Case "Run"
                StartGame()
            Case "ShowComp"
                ShowCompResults()
            Case "GridSize"
            Case "Pause"
                PauseToggle()
        End Select
    End Sub
    Private Sub mRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mRun.Click
        StartGame()
    End Sub
    Private Sub m44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m44.Click
        RefreshView(4)
    End Sub

    Private Sub m55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m55.Click
        RefreshView(5)
    End Sub
#End Region

#Region "Grid Search textbox"
    Private Sub tSearchText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tSearchText.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Enter)
                ' Words of fewer than two letters after trimming are not traced.
                If Len(Trim(tSearchText.Text)) < 2 Then Exit Sub
                IlluminateWord(Trim(tSearchText.Text))
                tSearchText.SelectAll()
            Case Else
        End Select
    End Sub
#End Region

#Region "Word entry textbox"
    Private Sub tWord_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tWord.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ' Guesses are trimmed and lower-cased, so "Cat " and "cat" count as one guess.
            AddWordToRTF(Trim(tWord.Text).ToLower)
            tWord.Text = ""
            ' Marking the key handled stops the Enter key from being processed any further by the
            ' text box.
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Menus"
    Private Sub mnuPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPause.Click
        PauseToggle()
    End Sub

    Private Sub mnuBrowseWords_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBrowseWords.Click
        Dim fWordBrowser As New frmWordBrowser("")
        fWordBrowser.Show()
    End Sub

    Private Sub mnuMoreTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoreTime.Click
        Try
            ' If the ExtraTime setting is missing or not a number, the exception is swallowed and
            ' the game length stays as it was.
            mGameLength += CInt(mSettings.SelectSingleNode("Settings/Grid[Size='" & mSize & "']/ExtraTime").InnerText)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuManagePlayers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManagePlayers.Click
        Dim fUser As New frmUser
        fUser.Connection = mDataConx
        ' The profiles returned by the user dialog replace the current ones, and the chosen player
        ' is saved to Settings.xml so it is selected on the next start.
        mPlayers = fUser(mPlayers.SelectedPlayer)
        mSettings.SelectSingleNode("Settings/Display/DefaultPlayer").InnerText = mPlayers.SelectedPlayer
        SaveSettings()
        Me.Text = "Boggle - " & mPlayers.SelectedPlayer
        fUser = Nothing
    End Sub

    Private Sub mShowCompi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mShowCompi.Click
        ShowCompResults()
    End Sub

    Private Sub tDictLookup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tDictLookup.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Enter)
                lblTimeLeft.Text = "Please wait..."
                If Len(Trim(tDictLookup.Text)) = 0 Then Exit Sub
                Try
                    ' The traced path is discarded; the call only matters for whether it throws,
                    ' and if it does its message is shown and the lookup is skipped.
                    mGrid.TraceWord(Trim(tDictLookup.Text))
                    If fWebLookup Is Nothing Then
                        ' One browser object is created on first use and reused, and its
                        ' NavigateComplete event updates the status label.
                        fWebLookup = New WebBrowser(Nothing)
                    End If
                    fWebLookup.LookupWord(Trim(tDictLookup.Text))
                Catch ex As Exception
                    lblTimeLeft.Text = ex.Message
                End Try

                tDictLookup.SelectAll()
            Case Else
        End Select
    End Sub

    Private Sub tSearchText_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tSearchText.GotFocus
        Me.tSearchText.SelectAll()
    End Sub

    Private Sub tDictLookup_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tDictLookup.GotFocus
        Me.tDictLookup.SelectAll()
    End Sub

    Private Sub mnuAddWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddWord.Click
        Dim strNWord As String
        ' The word is whatever text is selected in the guesses box, so the user selects a word
        ' there first.
        strNWord = FindRTFword()
        If Len(strNWord) = 0 Then
            MsgBox("No word could be found")
            Exit Sub
        End If
        If mDict.Check(strNWord) Then
            MsgBox("Word already in dictionary")
            Exit Sub
        End If
        Try
            If mDict.AddWord(strNWord) Then
                MsgBox("Word has been added to the dictionary")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub mnuHiScores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHiScores.Click
        ShowHighScores(0)
    End Sub

    ' Shows the High Scores dialog with the rank Row selected, 0 for none, and replays the game
    ' picked there.
    Private Sub ShowHighScores(ByVal Row As Integer)
        Dim fScores As New frmScores(mDataConx, mSize, "Boggler")
        Dim NewGrid() As Integer = fScores.ShowHighScores(mPlayers.ListAll, Row)
        ' The dialog returns the grid size in slot 0 and a game ID in slot 1; only a positive ID
        ' rebuilds the tiles at that size and replays that game.
        If NewGrid(1) > 0 Then
            ClearGrid()
            mGrid.Size = NewGrid(0)
            mSize = NewGrid(0)
            CreateGrid()
            StartGame(NewGrid(1))
        End If
    End Sub

    Private Sub fWebLookup_NavigateComplete() Handles fWebLookup.NavigateComplete
        lblTimeLeft.Text = "See browser for word meaning"
    End Sub


    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim fSplash As New frmSplash
        fSplash.ShowDialog()
    End Sub

#End Region

#Region "Show Computer words"
    Private Sub ShowCompResults()
        ' The list window is created once and reused, owned by this form.
        If fDisplay Is Nothing Then
            fDisplay = New frmListDisplay
            fDisplay.Owner = Me
        End If
        Select Case Me.WindowState
            Case FormWindowState.Normal
                fDisplay.lvDisplay.Columns(0).Width = 60
                fDisplay.lvDisplay.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
            Case FormWindowState.Maximized
                fDisplay.lvDisplay.Columns(0).Width = 90
                fDisplay.lvDisplay.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
        End Select
        ' The merged computer words are shown, with the human's correct words marked against them
        ' using the scores.
        CompileCompiWords()
        fDisplay.WordArray = mCompiWords
        fDisplay.MarkItems(mHumanWords, mPlayerScores)
        fDisplay.ShowDialog()
    End Sub
#End Region

#Region "Check and calculate human guesses"
    ''' <summary>
    ''' Sorts the human's unique guesses into correct, not in dictionary, not on the grid and too
    ''' short, in that order of checks, and prints each group. A guess shorter than mMinWordSize is
    ''' never traced; a throw from TraceWord files the guess as not on the grid.
    ''' </summary>
    Private Function CheckGuesses() As Integer
        Dim Guess As String
        ' Each array starts with an empty slot 0 that Add2Array grows past, so UBound of each
        ' equals its word count.
        Dim GoodWord(0), NoDictWord(0), NotOnGridWord(0), TooSmallWord(0) As String
        Dim RtfStrings() As String = mHumanGuess.SortedArray
        rtfGuesses.Text = ""
        For Each Guess In RtfStrings
            If Len(Guess) > 0 Then
                If Len(Guess) >= mMinWordSize Then
                    Try
                        If mGrid.TraceWord(Guess).GetLength(0) > 0 Then
                            If mDict.Check(Guess) Then
                                Add2Array(GoodWord, Guess)
                            Else
                                Add2Array(NoDictWord, Guess)
                            End If
                        End If
                    Catch ex As Exception
                        Add2Array(NotOnGridWord, Guess)
                    End Try
                Else
                    Add2Array(TooSmallWord, Guess)
                End If
            End If
        Next Guess
        PrintArray(GoodWord, "Correct words")
        PrintArray(NoDictWord, "Not in dictionary")
        PrintArray(NotOnGridWord, "Words not on grid")
        PrintArray(TooSmallWord, "Words too small")
        mHumanWords = GoodWord
        ' Adding the four UBounds gives the total number of guesses sorted into groups.
        Return UBound(GoodWord) + UBound(NoDictWord) + UBound(NotOnGridWord) + UBound(TooSmallWord)
    End Function

    Private Sub CompileCompiWords()
        Dim FullCompilist As New UniqueStringList
        ' Merging both players' raw lists drops words found by both, and the sorted result is what
        ' gets scored and shown.
        FullCompilist.Merge(mCP(0).WordsGuessedRaw)
        FullCompilist.Merge(mCP(1).WordsGuessedRaw)
        mCompiWords = FullCompilist.SortedArray
    End Sub

    Private Sub CalculateScores()
        CompileCompiWords()
        mPlayerScores.MinWordLength = mMinWordSize
        ' The Scores object is reset before the new round's minimum length, grid size and word
        ' lists are given to it.
        mPlayerScores.Reset()
        mPlayerScores.GridSize = mSize
        mPlayerScores.CompiWords = mCompiWords
        ' Slot 0 holds the human player, whose correct words come from CheckGuesses.
        mPlayerScores.PlayerWords(0, mPlayers.SelectedPlayer) = mHumanWords
    End Sub

    Private Sub mPlayerScores_HighScore(ByVal sender As Object, ByVal e As ScoresEventArgs) Handles mPlayerScores.HighScore
        MsgBox("Congratulations !!!" & vbCrLf & "You have a new high score")
        ShowHighScores(e.Row)
    End Sub

    Private Sub ShowScore()
        Me.Text = Me.Text & " [Score: " & mPlayerScores(0)
        If mPlayerScores.CompiPoints > 0 Then
            ' Shows the human's points as a share of the computer's: 30 points against 120 gives
            ' 25 %; the zero test avoids dividing by zero.
            Me.Text = Me.Text & " ( " & CInt(100 * mPlayerScores(0) / mPlayerScores.CompiPoints) & " % )]"
        Else
            Me.Text = Me.Text & "  ]"
        End If
    End Sub

#End Region

#Region "RTF functions"
    ''' <summary>
    ''' Prints words from index 1 up in two tab-separated columns, left column first. With 5 words:
    ''' rows 1|4 and 2|5, then word 3 alone; with 4 words: rows 1|3 and 2|4.
    ''' </summary>
    Private Sub PrintArray(ByVal OutArray() As String, ByVal Title As String)
        Dim i, j, LastA, FirstB As Integer
        Dim Tabs As Boolean

        LastA = UBound(OutArray)
        ' An array holding only the empty slot 0 has no words, so nothing is printed, not even the
        ' title.
        If LastA = 0 Then Exit Sub
        ' Setting the lowest bit leaves LastA unchanged only when it is odd, so Tabs marks an odd
        ' word count.
        Tabs = (LastA Or 1) = LastA
        If Len(Title) > 0 Then Write2RTF(Title & " [" & LastA & "]", True)
        If Tabs Then
            i = (LastA - 1) / 2
            FirstB = (LastA + 1) / 2
        Else
            i = LastA / 2
            FirstB = LastA / 2
        End If
        For j = 1 To i
            ' A left-column word equal to the entry before it is not printed, and its right-hand
            ' partner is skipped with it.
            If OutArray(j) <> OutArray(j - 1) Then Write2RTF(OutArray(j) & vbTab & OutArray(j + FirstB), False)
        Next j
        If Tabs Then Write2RTF(OutArray((LastA + 1) / 2), False)
        Write2RTF(" ", False)
    End Sub

    ''' <summary>
    ''' Grows the array by one slot and stores the word there, keeping slot 0 unused.
    ''' </summary>
    Private Sub Add2Array(ByRef TargetArray() As String, ByVal NewElem As String)
        Dim i As Integer

        i = UBound(TargetArray) + 1
        ReDim Preserve TargetArray(i)
        TargetArray(i) = NewElem
    End Sub


    ''' <summary>
    ''' Appends the line at the end of the box, selects just the appended text to set it bold or
    ''' regular, then moves the caret to the end so the next line is appended after it.
    ''' </summary>
    Private Sub Write2RTF(ByVal Line As String, Optional ByVal Bold As Boolean = False)
        Dim NewLen, OldLen As Long

        Line &= vbCrLf
        NewLen = Len(Line)
        OldLen = Len(rtfGuesses.Text)
        rtfGuesses.SelectionStart = OldLen
        rtfGuesses.SelectedText = Line
        rtfGuesses.SelectionStart = OldLen
        rtfGuesses.SelectionLength = NewLen
        If Bold Then
            rtfGuesses.SelectionFont = New Font(rtfGuesses.Font, FontStyle.Bold)
        Else
            rtfGuesses.SelectionFont = New Font(rtfGuesses.Font, FontStyle.Regular)
        End If
        rtfGuesses.SelectionStart = Len(rtfGuesses.Text)
    End Sub

    ''' <summary>
    ''' Lists the character code of each character followed by a space, so "ab" gives "97 98 ".
    ''' </summary>
    Private Function CharList(ByVal InpString As String) As String
        Dim i As Integer
        Dim s As String
        For i = 1 To Len(InpString)
            s &= Asc(Mid(InpString, i, 1)) & " "
        Next i
        Return s
    End Function

    Private Function FindRTFword() As String
        ' A double-click selection takes the tab or line end after the word along.
        Return rtfGuesses.SelectedText.Trim()
    End Function

    Private Sub AddWordToRTF(ByVal Word As String)
        ' Empty guesses are ignored, and a repeated guess leaves the list as it is.
        If Len(Word) = 0 Then Exit Sub
        If mHumanGuess.Add(Word) Then
            rtfGuesses.Text = ""
            ' The whole box is redrawn so the guesses always appear sorted.
            Me.PrintArray(mHumanGuess.SortedArray, "")
        End If
    End Sub
#End Region

    'Opens a topic of the help file, e.g. "bogg0001.htm"
    Public Sub ShowHelp(ByVal Topic As String)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, Topic)
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' Opens the help file without a topic.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub
End Class
