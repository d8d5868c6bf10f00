Imports System.Data.OleDb

Public Class PlayerProfiles
    'Manages the profiles of each player
    'Milestone: each player will be recognised

    'May need to hold the score for each user, though the score may need to 
    'timestamped because therte is a chance for the person hacking the scores

    'do not need registration for each player

    'Each player will need to have aTitle (name), 

    Private mName As String
    Private mdaPlayer As OleDbDataAdapter
    Private mcbPlayer As OleDbCommandBuilder
    Private mdsPlayers As New DataSet

    Public Sub New(ByRef Connection As OleDbConnection)

        Dim strSQL As String

        strSQL = "SELECT * FROM Users"
        ' The whole Users table is cached in the DataSet. All lookups below read this cache, not
        ' the database.
        mdaPlayer = New OleDbDataAdapter(strSQL, Connection)
        ' The command builder derives the insert and delete commands from the SELECT, which needs
        ' a primary key on Users.
        mcbPlayer = New OleDbCommandBuilder(mdaPlayer)
        mdaPlayer.Fill(mdsPlayers, "Users")
    End Sub

    Public Property SelectedPlayer() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            Dim strTrimmed As String = Trim(Value)
            ' An existing name is just selected. A new one is created and selected by AddNew.
            If IsUserCreated(strTrimmed) Then
                mName = strTrimmed
            Else
                AddNew(strTrimmed)
            End If
        End Set
    End Property

    'Add to the database the name specified in value.
    Public Function AddNew(ByVal Name As String) As Boolean
        Dim drUser As DataRow

        mName = Trim(Name)
        ' The DataTable filter compares names without case by default, so "bob" matches "Bob".
        If Not IsUserCreated(mName) Then
            drUser = mdsPlayers.Tables(0).NewRow

            drUser("UserName") = mName
            drUser("CreationDate") = Now
            mdsPlayers.Tables(0).Rows.Add(drUser)
            Try
                mdaPlayer.Update(mdsPlayers, "Users")
                ' Returns True only when the insert reached the database, and False otherwise.
                Return True
            Catch ex As OleDbException
                ' Drop the local row so the cache matches the database after a failed insert.
                mdsPlayers.Tables(0).Rows.Remove(drUser)
                MsgBox(mcbPlayer.GetInsertCommand.CommandText)
                If ex.Message = "The changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship.  Change the data in the field or fields that contain duplicate data, remove the index, or redefine the index to permit duplicate entries and try again." Then

                End If
            Catch ex As Exception
                MsgBox(ex.Message & ControlChars.NewLine & _
                        mcbPlayer.GetInsertCommand.CommandText)
            End Try
        End If
    End Function

    Public Function Remove(ByVal Name As String) As Boolean
        Dim strExpr As String
        Dim drFound() As DataRow
        Dim drFind As DataRow

        ' Use the Select method to find all rows matching the filter.
        strExpr = "UserName='" & Replace(Name, "'", "''") & "'"
        ' Quotes in the name are doubled, so a name such as a'b becomes the filter value 'a''b'.
        drFound = mdsPlayers.Tables("Users").Select(strExpr)

        For Each drFind In drFound
            ' Delete only marks the row, and Update then sends the DELETE.
            drFind.Delete()
        Next
        Try
            mdaPlayer.Update(mdsPlayers, "Users")
        Catch ex As Exception
            MsgBox(ex.Message)
            ' The rows stay, in the cache as in the database.
            mdsPlayers.Tables("Users").RejectChanges()
            Return False
        End Try

        ' When the last player is gone, a default "Boggler" profile is added so the list is never
        ' left empty.
        If mdsPlayers.Tables(0).Rows.Count = 0 Then
            AddNew("Boggler")
        End If
        Return True
    End Function

    Public Function ListAll() As String()
        Dim strPlayers() As String
        Dim drUser As DataRow
        Dim dtUsers As DataTable = mdsPlayers.Tables("Users")
        Dim nCnt As Integer = 1

        ' Names fill slots 1 to Count, and slot 0 stays empty.
        ReDim strPlayers(dtUsers.Rows.Count)
        For Each drUser In dtUsers.Rows
            strPlayers(nCnt) = CStr(drUser("UserName"))
            nCnt += 1
        Next
        Return strPlayers
    End Function

    Private Function IsUserCreated(ByVal Name As String) As Boolean
        Dim strExpr As String
        Dim drFound() As DataRow

        ' Use the Select method to find all rows matching the filter.
        strExpr = "UserName='" & Replace(Name, "'", "''") & "'"
        drFound = mdsPlayers.Tables("Users").Select(strExpr)

        Return drFound.Length > 0
    End Function

End Class
