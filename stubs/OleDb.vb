' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono does not implement. It is
' compiled into the program, so these types win over the ones of System.Data, and it hands the
' work on to Mono.Data.Sqlite. Only the members the program calls are here.
'   Data Source=<file>.mdb opens that file as an SQLite database; a missing file is an error.
'   Data Source=<folder>;Extended Properties="text;..." makes each text file of the folder a table
'   named by its file name, one line a row in column F1, read afresh at each Fill.
' Jet SQL is turned into SQLite SQL: SELECT TOP n, len() and file names as tables.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbException
        Inherits Global.System.Runtime.InteropServices.ExternalException
        Friend Sub New(ByVal Inner As Exception)
            MyBase.New(Inner.Message, Inner)
        End Sub
    End Class

    Public Class OleDbConnection

        Private mConnectionString As String
        Private mDataSource As String
        Private mTextFolder As Boolean
        Friend Sqlite As SqliteConnection

        Public Property ConnectionString() As String
            Get
                Return mConnectionString
            End Get
            Set(ByVal Value As String)
                Dim Builder As New DbConnectionStringBuilder
                Builder.ConnectionString = Value
                mConnectionString = Value
                mDataSource = CStr(Builder("Data Source"))
                mTextFolder = Builder.ContainsKey("Extended Properties") AndAlso _
                    CStr(Builder("Extended Properties")).ToLower.StartsWith("text")
                If mTextFolder Then
                    Sqlite = New SqliteConnection("Data Source=:memory:")
                Else
                    Sqlite = New SqliteConnection("Data Source=" & mDataSource)
                End If
            End Set
        End Property

        Public ReadOnly Property DataSource() As String
            Get
                Return mDataSource
            End Get
        End Property

        Public Sub Open()
            CheckFile()
            If Sqlite.State <> ConnectionState.Open Then Sqlite.Open()
        End Sub

        Public Sub Close()
            ' The text tables live in memory and are loaded again at each Fill.
            Sqlite.Close()
        End Sub

        Private Sub CheckFile()
            If Not mTextFolder AndAlso Not File.Exists(mDataSource) Then
                Throw New OleDbException(New FileNotFoundException("Could not find file '" & mDataSource & "'."))
            End If
        End Sub

        ' Returns the SQLite form of a Jet statement, loading the text files it names as tables.
        Friend Function Prepare(ByVal Sql As String) As String
            CheckFile()
            Sql = Regex.Replace(Sql, "\blen\s*\(", "length(", RegexOptions.IgnoreCase)
            Dim Top As Match = Regex.Match(Sql, "^\s*SELECT\s+TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
            If Top.Success Then
                Sql = "SELECT " & Sql.Substring(Top.Length) & " LIMIT " & Top.Groups(1).Value
            End If
            If Not mTextFolder Then Return Sql

            Open()
            Return Regex.Replace(Sql, "\bFROM\s+([^\s,;()]+)", AddressOf LoadTextTable, RegexOptions.IgnoreCase)
        End Function

        Private Function LoadTextTable(ByVal Table As Match) As String
            Dim Name As String = Table.Groups(1).Value.Trim("["c, "]"c)
            Dim Lines() As String = File.ReadAllLines(Path.Combine(mDataSource, Name))
            Dim Quoted As String = """" & Name.Replace("""", """""") & """"
            Using Tx As SqliteTransaction = Sqlite.BeginTransaction(), Cmd As SqliteCommand = Sqlite.CreateCommand()
                Cmd.CommandText = "DROP TABLE IF EXISTS " & Quoted & "; CREATE TABLE " & Quoted & " (F1 TEXT)"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO " & Quoted & " VALUES (@F1)"
                Dim F1 As SqliteParameter = Cmd.Parameters.Add("@F1", DbType.String)
                For Each Line As String In Lines
                    F1.Value = Line
                    Cmd.ExecuteNonQuery()
                Next
                Tx.Commit()
            End Using
            Return "FROM " & Quoted
        End Function
    End Class

    Public Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub
    End Class

    Public Class OleDbDataAdapter

        Private mSelectCommand As OleDbCommand
        Friend Inner As New SqliteDataAdapter

        Public Sub New(ByVal SelectCommandText As String, ByVal Connection As OleDbConnection)
            mSelectCommand = New OleDbCommand(SelectCommandText, Connection)
            Inner.SelectCommand = New SqliteCommand
        End Sub

        Public ReadOnly Property SelectCommand() As OleDbCommand
            Get
                Return mSelectCommand
            End Get
        End Property

        Friend Sub Prepare()
            Inner.SelectCommand.Connection = mSelectCommand.Connection.Sqlite
            Inner.SelectCommand.CommandText = mSelectCommand.Connection.Prepare(mSelectCommand.CommandText)
        End Sub

        Public Function Fill(ByVal DataSet As DataSet) As Integer
            Return Fill(DataSet, "Table")
        End Function

        Public Function Fill(ByVal DataSet As DataSet, ByVal SrcTable As String) As Integer
            Try
                Prepare()
                Return Inner.Fill(DataSet, SrcTable)
            Catch ex As DbException
                Throw New OleDbException(ex)
            End Try
        End Function

        Public Function Update(ByVal DataSet As DataSet, ByVal SrcTable As String) As Integer
            Try
                Prepare()
                Return Inner.Update(DataSet, SrcTable)
            Catch ex As DbException
                Throw New OleDbException(ex)
            End Try
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Private mAdapter As OleDbDataAdapter
        Private mInner As SqliteCommandBuilder

        Public Sub New(ByVal Adapter As OleDbDataAdapter)
            mAdapter = Adapter
            mInner = New SqliteCommandBuilder(Adapter.Inner)
            ' Rows are found by their key alone, as the dates stored as text may not compare equal.
            mInner.ConflictOption = ConflictOption.OverwriteChanges
        End Sub

        Public Function GetInsertCommand() As OleDbCommand
            mAdapter.Prepare()
            Return New OleDbCommand(mInner.GetInsertCommand().CommandText, mAdapter.SelectCommand.Connection)
        End Function
    End Class

End Namespace
