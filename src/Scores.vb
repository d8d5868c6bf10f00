' Counts how many words of each length the computer and the single player found, turns those
' counts into points, and stores each game as a row of the Games table through OleDb. The counts
' live in mProfile, indexed by word length, and grow as longer words arrive. Reset empties them,
' so a game needs Reset, then PlayerWords and CompiWords, then SaveScore. mdsScores caches the top
' scores of the current grid size for all players. SaveScore ranks the new score against that
' cache, writes the row, refreshes the cache and raises HighScore with the rank.
Imports System.Data.OleDb

Public Class Scores
    ''' <summary>
    ''' One slot per word length, holding how many words of that length each side found.
    ''' </summary>
    Private Structure WordProfile
        Dim Compi As Integer
        Dim Player As Integer
    End Structure

    ''' <summary>
    ''' Raised by SaveScore only when the saved game ranks in the top list; the argument's Row is
    ''' the 1-based rank.
    ''' </summary>
    Public Event HighScore As ScoreEventHandler

    Private mPlayers() As String
    Private mPlayerName As String = "Boggler"
    ''' <summary>
    ''' Indexed directly by word length, so slots below mMinLength stay unused and, once sized, its
    ''' upper bound equals mMaxLength.
    ''' </summary>
    Private mProfile() As WordProfile
    Private mGridSize As Integer

    Private mMinLength As Integer = 3
    Private mMaxLength As Integer
    Private mCompNumWords As Integer
    Private mPlayerNumWords As Integer

    Private mConnection As OleDbConnection
    Private mdaScores As OleDbDataAdapter
    Private mcbscores As OleDbCommandBuilder
    ''' <summary>
    ''' Holds the cached top-score table named Games and, after SaveScore, a table named Table
    ''' holding the row being saved.
    ''' </summary>
    Private mdsScores As New DataSet
    Private mSelectStr As String
    Private Const TopScoreLength As Integer = 20


    ''' <summary>
    ''' SetGridSize must run first because InitializeDataset builds its adapter from the query it
    ''' stores.
    ''' </summary>
    Public Sub New(ByVal Connection As OleDbConnection, ByVal GridSize As Integer)
        SetGridSize(GridSize)
        mConnection = Connection
        InitializeDataset()
    End Sub
#Region "Properties"
    Public WriteOnly Property GridSize() As Integer
        Set(ByVal Value As Integer)
            If Value <> mGridSize Then
                SetGridSize(Value)
                RefreshTopperList()
            End If
        End Set
    End Property

    Private WriteOnly Property Connection() As OleDbConnection
        Set(ByVal ConnectionVal As OleDbConnection)
            mConnection = ConnectionVal

            'This assumes the "Games" table exists
            mdaScores = New OleDbDataAdapter(mSelectStr, mConnection)

            mcbscores = New OleDbCommandBuilder(mdaScores)
            Try
                mdaScores.Fill(mdsScores)
            Catch ex As OleDbException
                MsgBox(ex.Message)
            End Try
        End Set
    End Property

    Public Property MinWordLength() As Integer
        Get
            Return mMinLength
        End Get
        Set(ByVal Value As Integer)
            mMinLength = Value
        End Set
    End Property

    Public ReadOnly Property CompiPoints() As Integer
        Get
            Dim i As Integer
            Dim Total As Integer
            ' Example with mMinLength 3: two 3-letter words and one 5-letter word give 2*1 + 1*3 =
            ' 5 points.
            For i = mMinLength To mMaxLength
                'Each word that's found is worth its length - (mMinLength-1)
                Total = Total + (i - mMinLength + 1) * mProfile(i).Compi
            Next
            Return Total
        End Get
    End Property

    ''' <summary>
    ''' The index does not change the result; the one player's counts are used.
    ''' </summary>
    Default Public ReadOnly Property PlayerPoints(ByVal Index As Integer) As Integer
        Get
            Dim i As Integer
            Dim Total As Integer
            For i = mMinLength To mMaxLength
                'Each word that's found is worth its length - (mMinLength-1)
                Total = Total + (i - mMinLength + 1) * mProfile(i).Player
            Next
            Return Total
        End Get
    End Property

    Public WriteOnly Property PlayerWords(ByVal PlayerIndex As Integer, _
                Optional ByVal PlayerName As String = "Boggler") _
                As String()
        Set(ByVal Value As String())
            Dim i, WordLength As Integer
            If (PlayerIndex > 0) Then
                Throw New NotSupportedException("More than one player is not supported")
            End If

            ' The array is read from index 1 to its upper bound, so element 0 is not counted and
            ' the upper bound is taken as the word count.
            mPlayerNumWords = UBound(Value)

            mPlayerName = PlayerName

            For i = 1 To mPlayerNumWords
                WordLength = Value(i).Length

                If WordLength > mMaxLength Then
                    'We didn't know before this one, so resize the array
                    ReDim Preserve mProfile(WordLength)
                    mMaxLength = WordLength
                End If

                'Increment the number of words found of this length
                mProfile(WordLength).Player = mProfile(WordLength).Player + 1 'Add one
            Next
        End Set
    End Property

    Public WriteOnly Property CompiWords() As String()
        Set(ByVal Value As String())
            Dim i, WordLength As Integer

            mCompNumWords = UBound(Value)

            For i = 1 To mCompNumWords
                WordLength = Value(i).Length

                If WordLength > mMaxLength Then
                    'We didn't know before this one, so resize the array
                    ReDim Preserve mProfile(WordLength)
                    mMaxLength = WordLength
                End If

                'Increment the number of words found of this length
                mProfile(WordLength).Compi = mProfile(WordLength).Compi + 1 'Add one
            Next
        End Set
    End Property

    Public ReadOnly Property MaxWordLength() As Integer
        Get
            Return mMaxLength
        End Get
    End Property

    Public ReadOnly Property CompDist() As Integer()
        Get
            Dim i As Integer
            ' One slot per length from mMinLength to mMaxLength: with 3 and 5 the array has three
            ' elements, for lengths 3, 4 and 5.
            Dim Profile(mMaxLength - mMinLength) As Integer

            For i = 0 To UBound(Profile)
                Profile(i) = mProfile(mMinLength + i).Compi
            Next
            Return Profile
        End Get
    End Property

    Public ReadOnly Property PlayerDist(ByVal Index As Integer) As Integer()
        Get
            Dim i As Integer
            Dim Profile(mMaxLength - mMinLength) As Integer

            For i = 0 To UBound(Profile)
                Profile(i) = mProfile(mMinLength + i).Player
            Next
            Return Profile
        End Get
    End Property

    Public ReadOnly Property CompNumWords() As Integer
        Get
            Return mCompNumWords
        End Get
    End Property

    Public ReadOnly Property PlayerNumWords() As Integer
        Get
            Return mPlayerNumWords
        End Get
    End Property

    Public ReadOnly Property TopScores(Optional ByVal SelectStr As String = "") As DataSet
        Get
            ' A non-empty query replaces the stored one and refills the cache, while an empty one
            ' returns the cache unchanged. A later grid size change rebuilds the stored query for
            ' all players.
            If Len(SelectStr) <> 0 Then
                mSelectStr = SelectStr
                RefreshTopperList()
            End If

            Return mdsScores
        End Get
    End Property
#End Region

    Public Function Reset() As Boolean
        ' Sizes the counts to mMinLength with every count zero, so the next game starts from
        ' nothing.
        ReDim mProfile(mMinLength)
        mMaxLength = mMinLength
    End Function


    Public Function SaveScore(ByVal GameID As Long) As Integer
        Dim Row As DataRow
        Dim IntArr As IntegerArray
        Dim IsHiScore As Integer
        Dim TableName As String
        ' With no connection nothing is saved and the function returns 0, the default Integer
        ' value.
        If Not mConnection Is Nothing Then
            'Check to see if this qualifies as a HiScore
            IsHiScore = IsItATopper(GameID)

            Dim Selectstring As String
            Selectstring = "SELECT * FROM Games WHERE " & _
                           "GameID=" & GameID
            Dim da As New OleDbDataAdapter(Selectstring, mConnection)

            ' Without a table name this fills a table called Table. A row there means the game was
            ' stored before and gets updated; otherwise a new row is added to Games.
            da.Fill(mdsScores)
            If mdsScores.Tables("Table").Rows.Count > 0 Then
                Row = mdsScores.Tables("Table").Rows(0)
                TableName = "Table"
            Else
                Row = mdsScores.Tables("Games").NewRow
                mdsScores.Tables("Games").Rows.Add(Row)
                TableName = "Games"
            End If

            IntArr = New IntegerArray

            'Set the columns to the associated values
            Row("GameID") = GameID
            Row("GameDate") = Now
            Row("CompuScore") = CompiPoints
            Row("PlayerScore") = PlayerPoints(0)
            Row("CompuProfile") = IntArr.StringForm(CompDist)
            Row("PlayerProfile") = IntArr.StringForm(PlayerDist(0))
            Row("Player") = mPlayerName
            Row("GridSize") = mGridSize
            Try
                ' The command builder made from the adapter's select query supplies the insert or
                ' update command for the changed row.
                mdaScores.Update(mdsScores, TableName)
            Catch x As Exception
                MsgBox(x.Message)
                ' A game that was not saved gets no rank.
                IsHiScore = 0
            End Try
            ' Clears both tables and refills Games, so the new score appears in the cached list.
            RefreshTopperList()

            If IsHiScore > 0 Then
                Dim HS As New ScoresEventArgs(IsHiScore)
                OnHiScore(HS)
            End If

            'Return the rank of the score, or 0 if it is not a high score
            Return IsHiScore
        End If
    End Function

    Protected Overridable Sub OnHiScore(ByVal e As ScoresEventArgs)
        RaiseEvent HighScore(Me, e)
    End Sub

    Private Function IsItATopper(ByVal GameID As Long) As Integer
        'Return the rank of the current score if it is one of the best
        'A game played again is not ranked against its own stored score

        Dim Rows() As DataRow

        ' Counts cached scores at or above the current one, leaving out this game's own row, so
        ' ties rank ahead of the new score.
        Rows = mdsScores.Tables("Games").Select( _
                     "PlayerScore >= " & PlayerPoints(0) & " AND GameID <> " & GameID)
        ' Example: if 4 cached rows score at least as much, the rank is 5; if 20 or more do, it is
        ' 0.
        If Rows.Length < TopScoreLength Then
            Return Rows.Length + 1
        Else
            Return 0
        End If
    End Function


    Private Sub RefreshTopperList()
        ' Clearing first stops rows of an earlier query or grid size from staying in the cache.
        mdsScores.Clear()
        mdaScores.SelectCommand.CommandText = mSelectStr
        mdaScores.Fill(mdsScores, "Games")
    End Sub

    Private Sub InitializeDataset()
        mdaScores = New OleDbDataAdapter(mSelectStr, mConnection)
        mcbscores = New OleDbCommandBuilder(mdaScores)
        Try
            mdaScores.Fill(mdsScores, "Games")
        Catch ex As OleDbException
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub SetGridSize(ByVal GridSize As Integer)
        mGridSize = GridSize
        Dim HiScores As New HiScores
        ' Asks for the top scores of all players for this grid size.
        mSelectStr = HiScores.GetSelectStr("*", mGridSize, TopScoreLength)
    End Sub


End Class
Public Delegate Sub ScoreEventHandler(ByVal sender As Object, ByVal e As ScoresEventArgs)

#Region "ScoresEventArgs class"
''' <summary>
''' Carries the rank passed from SaveScore; Row is that rank, not a data row.
''' </summary>
Public Class ScoresEventArgs : Inherits System.EventArgs
    Private mRow As Integer
    Public Sub New(ByVal Row As Integer)
        mRow = Row
    End Sub
    Public ReadOnly Property Row() As Integer
        Get
            Return mRow
        End Get
    End Property
End Class
#End Region
