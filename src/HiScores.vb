''' <summary>
''' Builds the query text for the top-score list: the best TopScoreLength games of the Games table
''' for one grid size, highest PlayerScore first. A Player of "*" takes all players, while any other
''' name adds a filter with its quotes doubled, so "it's" becomes 'it''s' in the query.
''' </summary>
Public Class HiScores
    Default ReadOnly Property List(ByVal GridSize As Integer, ByVal Player As String) As DataSet
        Get
        End Get
    End Property

    Private mSelectStr As String

    Public Function GetSelectStr(ByVal Player As String, ByVal GridSize As Integer, _
                        Optional ByVal TopScoreLength As Integer = 20) As String
        'Set the condition to either the individual or all
        mSelectStr = "SELECT TOP " & _
                        TopScoreLength & _
                        " PlayerScore " & _
                        "AS PlayerScore,GameID,GameDate,GridSize,CompuScore,CompuProfile,PlayerProfile,Player " & _
                        "FROM Games WHERE GridSize = " & _
                        GridSize
        If Player <> "*" Then
            'Limited to this player's set of games
            mSelectStr = mSelectStr & " AND Player = '" & Replace(Player, "'", "''") & "' "
        End If

        mSelectStr = mSelectStr & " ORDER BY PlayerScore DESC"
        Return mSelectStr
    End Function
End Class
