' Finds words in a square letter grid by depth-first search against a word list, until a timer
' stops it. StartPlaying uses each cell in turn as a start, in an order set by its two flags.
' GuessWord extends the letter run one unvisited neighbour at a time and records the cells in a
' Pos path. Runs of at least the minimum length are screened by PlausibleWord, then looked up by
' CheckWord, which appends hits to Words. The Elapsed handler clears mTheGameIsOn, which both the
' start loop and each GuessWord call test before going on.
Imports Microsoft.VisualBasic
Public Class CompiPlayer
#Region "Data Members"
    ' A Forms Timer ticks only through the message loop of the thread that enables it, which the
    ' search thread does not run; this one raises Elapsed on a thread of its own.
    Private WithEvents mTimer As New System.Timers.Timer
    ''' <summary>
    ''' Found words, 1-based: index 0 stays empty, and entries 1 to NumOfWords hold hits in the
    ''' order found, repeats included.
    ''' </summary>
    Private Words() As String
    Private NumOfWords As Integer
    Private mMinWordSize As Integer = 3
    Private mMaxWordSize As Integer = 6
    Private mTheGameIsOn As Boolean = True
    Private mGrid As BoggleGrid
    Private mSize As Integer
    Private mDict As Dictionary
    Private LogResults As Boolean = False
    ''' <summary>
    ''' Counts candidates that passed PlausibleWord and were looked up, whether found or not.
    ''' </summary>
    Private NumOfWordsGuessed As Long
    Private mLogHandle As Integer
#End Region

#Region "Properties"
    ReadOnly Property WordsGuessed() As String()
        Get
            'Weeds out multiple words
            If Words Is Nothing Then Return Words
            Dim i, j As Integer
            ' Index 0 is kept empty to match Words, and it stays first after the sort because
            ' Array.Sort orders Nothing before any string; e.g. raw hits cat, dog, cat give
            ' Nothing, cat, dog.
            Dim TempWords(0) As String
            For i = 1 To UBound(Words)
                For j = 1 To UBound(TempWords)
                    If TempWords(j) = Words(i) Then Exit For
                Next
                'if not exist in the TempWords array, then add it
                If j > UBound(TempWords) Then
                    ReDim Preserve TempWords(UBound(TempWords) + 1)
                    TempWords(UBound(TempWords)) = Words(i)
                End If
            Next
            System.Array.Sort(TempWords)
            Return TempWords
        End Get
    End Property
    ''' <summary>
    ''' Returns the live array itself, with its repeats and empty index 0.
    ''' </summary>
    Friend ReadOnly Property WordsGuessedRaw() As String()
        Get
            Return Words
        End Get
    End Property
    WriteOnly Property MaxWordSize() As Integer
        Set(ByVal value As Integer)
            mMaxWordSize = value
        End Set
    End Property
    WriteOnly Property MinWordSize() As Integer
        Set(ByVal value As Integer)
            mMinWordSize = value
        End Set
    End Property
    WriteOnly Property LogOutput() As Boolean
        Set(ByVal value As Boolean)
            LogResults = value
        End Set
    End Property
#End Region

#Region "Subs&Funcs"
    Public Sub New(ByVal DictFileName As String, Optional ByVal MaxWord As Integer = 6, Optional ByVal MinWord As Integer = 3)
        mMinWordSize = MinWord
        mMaxWordSize = MaxWord
        mDict = New Dictionary(DictFileName, MaxWord, MinWord)
        If LogResults Then 'Open a log file
            mLogHandle = MinWord * MaxWord
            FileOpen(mLogHandle, mMinWordSize & "-" & mMaxWordSize & ".txt", OpenMode.Append)
        End If
    End Sub
    Private Sub Initialize()
        NumOfWords = 0
        ReDim Words(0)
    End Sub
    Public Sub StartPlaying(ByVal Grid As BoggleGrid, ByVal Duration As Integer, _
                            Optional ByVal LeftCorner As Boolean = True, Optional ByVal TopCorner As Boolean = True)
        NumOfWordsGuessed = 0
        mSize = Grid.Size
        mGrid = Grid

        mTheGameIsOn = True
        ' Stops the search half a second before Duration seconds, e.g. 60 gives 59500 ms; Duration
        ' must be at least 1, since the timer rejects an interval of zero or less.
        mTimer.Interval = Duration * 1000 - 500

        mTimer.Enabled = True
        Initialize()

        'Here is the playing algorithm
        Dim Path() As Pos
        Dim i, j As Integer
        Dim StartOne, EndOne, StepOne As Integer
        Dim StartTwo, EndTwo, StepTwo As Integer
        ' LeftCorner sets the order of the outer loop, whose value is passed as Row, and TopCorner
        ' sets the order of the inner loop, passed as Col. Because the timer may cut the search
        ' short, this decides which start cells are explored first.
        If LeftCorner Then
            StartOne = 1 : EndOne = mSize : StepOne = 1
        Else
            StartOne = mSize : EndOne = 1 : StepOne = -1
        End If
        If TopCorner Then
            StartTwo = 1 : EndTwo = mSize : StepTwo = 1
        Else
            StartTwo = mSize : EndTwo = 1 : StepTwo = -1
        End If
        For j = StartOne To EndOne Step StepOne
            For i = StartTwo To EndTwo Step StepTwo
                ' Each start cell gets a fresh path, but the start cell itself is never entered in
                ' it or added to the word, so each word begins with a neighbour's letter.
                ReDim Path(0)
                If mTheGameIsOn Then
                    GuessWord("", j, i, Path, 0)
                End If
            Next
        Next
        mTimer.Enabled = False
    End Sub
    Private Sub GuessWord(ByVal Word As String, ByVal Row As Integer, _
                          ByVal Col As Integer, ByVal Path() As Pos, ByVal Level As Integer)
        Dim i, j As Integer
        Dim c As Char

        If mTheGameIsOn = False Then
            mTimer.Enabled = False
            Exit Sub
        End If

        ' Level becomes the length of Word & c, and the first call goes from 0 to 1; with the
        ' defaults, runs are looked up from 3 letters on and extended up to 6.
        Level += 1

        For j = Row - 1 To Row + 1
            If IsPosValid(j) Then
                For i = Col - 1 To Col + 1
                    If Not (j = Row And i = Col) Then 'Exclude scaning in the dot's position
                        If IsPosValid(i) Then
                            ' Slots 1 to Level-1 of Path are the cells already in Word, and a
                            ' neighbour among them is skipped so no cell is used twice.
                            If NoLooping(Path, j, i, Level - 1) = True Then
                                ' ReDim Preserve allocates a new array held only by this call's
                                ' Path, so deeper calls never overwrite the caller's entries, and
                                ' each sibling neighbour reuses slot Level.
                                ReDim Preserve Path(Level)
                                Path(Level).Row = j
                                Path(Level).Col = i
                                c = mGrid(j, i)
                                If Level >= mMinWordSize Then
                                    ' A rejected letter run stays in every longer word, so nothing
                                    ' built on it is tried; the other neighbours still are.
                                    If mDict.PlausibleWord(Word & c) Then
                                        CheckWord(Word & c)
                                        NumOfWordsGuessed += 1
                                    Else
                                        Continue For
                                    End If
                                End If
                                If Level < mMaxWordSize Then
                                    GuessWord(Word & c, j, i, Path, Level)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    Private Function IsPosValid(ByVal AxisPoint As Integer) As Boolean
        If AxisPoint < 1 Or AxisPoint > mSize Then Return False
        Return True
    End Function
    Private Function NoLooping(ByVal Path() As Pos, ByVal Row As Integer, ByVal Col As Integer, ByVal Length As Integer) As Boolean
        Dim i As Integer

        For i = 1 To Length
            If Path(i).Row = Row And Path(i).Col = Col Then Return False
        Next
        'if program reached here, so the position is not on the path yet.
        Return True
    End Function
    ''' <summary>
    ''' Returns False by default when the word is not found; a word found again is appended again.
    ''' </summary>
    Private Function CheckWord(ByVal Word As String) As Boolean
        If mDict.Check(Word) Then
            NumOfWords += 1
            ReDim Preserve Words(NumOfWords)
            Words(NumOfWords) = Word
            Return True
        End If
    End Function
    Private Sub PrintWordToLog(ByVal Word As String, ByVal Path() As Pos)
        Dim i As Integer

        Print(44, Word)
        For i = 1 To UBound(Path)
            Print(44, " " & Path(i).Row & " " & Path(i).Col & ",")
        Next
        PrintLine(44)

    End Sub
    ''' <summary>
    ''' This handler only clears the flag. The search stops at the next GuessWord call or start
    ''' cell.
    ''' </summary>
    Private Sub TimerExpired(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTimer.Elapsed
        mTheGameIsOn = False
    End Sub
#End Region

    Private Structure Pos
        Dim Row As Integer
        Dim Col As Integer
    End Structure
End Class
