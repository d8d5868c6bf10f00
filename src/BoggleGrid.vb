Public Class BoggleGrid
    ' Class that models a Boggle Grid
    ' Every square has a letter
    ' You can trace the letters of a path as per Boggle
    ' Pass the Word that you want to trace and
    ' an array of 2 dimenstions is returned
    ' 1 stores the Row, 2 is the Column

    Public Structure TilePos
        Public X As Integer
        Public Y As Integer
    End Structure

    Private mSize As Integer = 5
    ''' <summary>
    ''' Only indices 1 to mSize are used in either direction. Row and column 0 stay unused, so the
    ''' array is always sized (mSize, mSize).
    ''' </summary>
    Private mLetters(,) As Char = New Char(4, 4) {}
    Private MCS As MonteCarloSimulation
    ''' <summary>
    ''' Indexed by grid size. Only slots 4 and 5 are ever filled, so other sizes draw letters
    ''' without a finite set.
    ''' </summary>
    Private FL(5) As FiniteDrawingSet
    Private mSeed As Long

    'gets the Seed used to generate the current state of the grid
    Public ReadOnly Property ID() As Long
        Get
            Return mSeed
        End Get
    End Property

    'Parameterised Property
    Default Public ReadOnly Property Letter(ByVal Row As Integer, ByVal Col As Integer) As Char
        Get
            Return mLetters(Row, Col)
        End Get
    End Property

    'The text shown on a tile: the letter in upper case
    Public Function ViewTile(ByVal Row As Integer, ByVal Col As Integer) As String
        Return UCase(mLetters(Row, Col))
    End Function

    'Fires an update and generates a new grid when Size is altered
    Public Property Size() As Integer
        Get
            Return mSize
        End Get

        Set(ByVal valNewSize As Integer)
            If valNewSize = mSize Then Exit Property
            mSize = valNewSize
            ' ReDim drops the old letters, so Generate must run straight after to refill the grid.
            ReDim mLetters(mSize, mSize)
            Generate()
        End Set
    End Property

    'Initialises the object by setting up the simulation 
    'and loading any finite drawing sets of the all sizes of grid
    Public Sub New(ByVal FreqDistFile As String, _
                    Optional ByVal GridSize As Integer = 0, _
                    Optional ByVal FiniteListFiles() As String = Nothing)

        MCS = New MonteCarloSimulation(FreqDistFile)
        ' Zero keeps the default size of 5.
        If GridSize = 0 Then GridSize = mSize Else mSize = GridSize
        ReDim mLetters(GridSize, GridSize)
        LoadFiniteLists(FiniteListFiles)
        Randomize()
        Generate()
    End Sub

    'Regenerates a new grid or evaluates a previous seed to recreate a
    'grid based on the Seed given
    Public Sub Generate(Optional ByVal Seed As Integer = 0)

        ' The finite set is reset first so that each grid draws from the full set again.
        If mSize <= UBound(FL) AndAlso Not FL(mSize) Is Nothing Then FL(mSize).Reset()
        ' A seed of 0 always means a fresh seed, so a grid cannot be replayed from 0. Seed is
        ' Integer while ID is Long, but GenerateSeed uses CInt, so any ID fits back in here.
        If Seed = 0 Then GenerateSeed() Else mSeed = Seed
        ' Reseeding makes the letter draws repeat exactly for the same seed, which is what lets ID
        ' recreate a grid.
        MCS.GeneratorSeed = mSeed

        Dim nRow As Integer
        Dim nCol As Integer
        Dim strLetter As String
        Dim cLetter() As Char

        For nRow = 1 To mSize
            For nCol = 1 To mSize
                If mSize > UBound(FL) OrElse FL(mSize) Is Nothing Then
                    strLetter = MCS.DrawOne
                Else
                    ' Keep drawing until the finite set accepts the letter.
                    Do
                        strLetter = MCS.DrawOne
                    Loop Until FL(mSize).CheckEvent(strLetter)
                End If
                ' Only the first character of the drawn element is stored.
                cLetter = strLetter.ToCharArray
                mLetters(nRow, nCol) = cLetter(0)
            Next
        Next
    End Sub

    'Loads the Finite County or Probability list
    'The location is given in the app.config file
    'Not used by this game ... Yet
    Private Sub LoadFiniteLists(ByVal FiniteListFiles() As String)
        If FiniteListFiles Is Nothing Then Exit Sub
        ' Index 0 of the file list is ignored. File 1 feeds size 4 and file 2 feeds size 5.
        FL(4) = New FiniteDrawingSet(FiniteListFiles(1))
        FL(5) = New FiniteDrawingSet(FiniteListFiles(2))
    End Sub

    'returns an array of tile positions (column, row) that represent
    'the path that spells the Word. A Boggle path
    'This is used by the UI in the examples of the words to 
    'highlight the current tile recommended
    Public Function TraceWord(ByVal Word As String) As TilePos()

        Word = Trim(Word)
        Dim LetterArray() As Char = Word.ToCharArray
        ' Path slots run from 1 to Len(Word), and slot 0 stays empty.
        Dim HighlightedLetters(Len(Word)) As TilePos
        Dim LocationSet() As TilePos = LetterPositions(LetterArray(0))
        ' UBound 0 means only the unused slot 0 exists, so no tile has the first letter.
        If UBound(LocationSet) = 0 Then
            Err.Raise(2100, "Grid", LetterArray(0) & " not on grid")
        End If

        ' Start tiles are tried in row-major order, and the first complete path wins.
        For nCnt As Integer = 1 To UBound(LocationSet)
            HighlightedLetters(1) = LocationSet(nCnt)
            If RestOfWordOnGrid(1, LetterArray, HighlightedLetters) Then
                Return HighlightedLetters
            End If
        Next
        Err.Raise(2101, "Grid", "Word not on grid")
    End Function

    'recursive function used to test eah word
    'just checks the grid to see if there are any adjoining positions 
    'with the next letter and if so, moves through one level deeper,
    'until reach the end of the word, and we have a path
    '
    'for each letter is found, recursive calls are made for each adjoining tile
    'and whichever path goes to the end of the WORD is returned
    '
    'not optimally performent at all, because we check right up to the end
    'of the word, evenif it is one letter short. 
    Private Function RestOfWordOnGrid(ByVal Position As Integer, _
                                        ByVal LetterArray() As Char, _
                                        ByVal Path() As TilePos) As Boolean

        'returns array of adjoining cells from the current cell that contain
        'the next letter and that cell has not yet been used.
        Dim AdjoiningPos() As TilePos = AdjoiningPositions _
        (Path(Position), Position, LetterArray(Position), Path)

        ' LetterArray is 0-based and Path is 1-based, so LetterArray(Position) is the letter
        ' wanted for Path(Position + 1). For "GIN" at Position 1, Path(1) is the G tile and the
        ' search looks for 'I'.
        If UBound(AdjoiningPos) > 0 Then
            If Position = UBound(LetterArray) Then
                ' On the last letter the first matching neighbour is taken.
                Path(Position + 1) = AdjoiningPos(1)
                Return True
            End If

            Position += 1

            'now recursively carry on for each position
            For nCnt As Integer = 1 To UBound(AdjoiningPos)
                ' Path is an array, so writes here are seen at every level of the recursion even
                ' though it is passed ByVal. Entries past Position may be stale after
                ' backtracking, but NoLooping only reads 1 to Position.
                Path(Position) = AdjoiningPos(nCnt)
                If RestOfWordOnGrid(Position, LetterArray, Path) Then
                    Return True
                End If
            Next
            Return False
        End If

        Return False

        ' test position
        ' if position length = length of word - 1
        ' then return true
        ' else 
        ' for each adjoining position ensuring each is not in the path list
        ' if has next letter, then add recursive call to same function
    End Function

    Private Function LetterPositions(ByVal Letter2Find As Char) As TilePos()
        Dim nPos(0) As TilePos
        Dim nRow As Integer
        Dim nCol As Integer
        Dim nFoundCount As Integer = 0

        For nRow = 1 To mSize
            For nCol = 1 To mSize
                If mLetters(nRow, nCol) = Letter2Find Then
                    nFoundCount += 1
                    ReDim Preserve nPos(nFoundCount)
                    nPos(nFoundCount).X = nRow
                    nPos(nFoundCount).Y = nCol
                End If
            Next
        Next
        Return nPos

        'find all occurrences of the Letter2Find (letter)
    End Function

    'Returns an array of TilePos that contains the coords of eah letter of
    'the word on the grid. First checks for validity by matching adject letters
    'Does not check for re-use of same letters grid as this is handled by the
    'RestofWordOnGrid function that calls this function recursively
    Private Function AdjoiningPositions(ByVal CurrTile As TilePos, _
                                    ByVal CurrPos As Integer, _
                                    ByVal NextChar As Char, _
                                    ByVal Path() As TilePos) As TilePos()

        Dim nPos(0) As TilePos
        Dim nRow As Integer
        Dim nCol As Integer
        Dim nFound As Integer

        ' Scans the 3 by 3 block around the tile in row-major order, skipping the tile itself and
        ' anything off the grid. The letter comparison is case-sensitive.
        For nRow = CurrTile.X - 1 To CurrTile.X + 1
            If IsPosValid(nRow) Then
                For nCol = CurrTile.Y - 1 To CurrTile.Y + 1
                    If Not (nRow = CurrTile.X And nCol = CurrTile.Y) Then
                        If IsPosValid(nCol) Then
                            If NoLooping(Path, nRow, nCol, CurrPos) Then
                                If mLetters(nRow, nCol) = NextChar Then
                                    nFound += 1
                                    ReDim Preserve nPos(nFound)
                                    nPos(nFound).X = nRow
                                    nPos(nFound).Y = nCol
                                End If
                            End If
                        End If
                    End If
                Next nCol
            End If
        Next nRow
        Return nPos
    End Function

    'Ensures that the position being tested is only valid
    'Leads to no IndexOutOfBounds exceptions
    Private Function IsPosValid(ByVal AxisPoint As Integer) As Boolean
        Return AxisPoint >= 1 And AxisPoint <= mSize
    End Function

    'returns false if the position (row, col) already exists in Path
    '
    'needed to prevent the search algorithm from thinking that GIN
    '070815 Bug 
    '  0 8 1 5
    '7 G I N 2
    '0 Q Q Q 0
    '6 Q Q Q 3
    '0 5 4 3 0
    '
    ' IS valid -- bug
    Private Function NoLooping(ByVal Path() As TilePos, _
                                ByVal Row As Integer, _
                                ByVal Col As Integer, _
                                ByVal Length As Integer) As Boolean

        Dim nPos As Integer

        ' Length is the current position, so the current tile and every tile before it are
        ' excluded.
        For nPos = 1 To Length
            If Path(nPos).X = Row And Path(nPos).Y = Col Then  'loop found 
                Return False
            End If
        Next nPos
        Return True
    End Function

    'USE to generate a new random Seed number
    Private Sub GenerateSeed()
        ' Ticks are 100 ns units, so dividing by 10,000,000 gives whole seconds. CInt rounds the
        ' quotient, so grids generated within the same rounded second share a seed and their
        ' letters; grids a second or more apart get seeds, and letters, of their own.
        mSeed = DateTime.Now.Ticks - 632196167196100000       'eat up the digits
        mSeed = CInt(mSeed / 10000000)
    End Sub


End Class
