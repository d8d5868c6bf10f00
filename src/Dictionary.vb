Imports Microsoft.VisualBasic
Imports System.Math

''' <summary>
''' Word list kept in a text file read through the Jet text driver; only words within the length
''' range given to New are loaded.
''' </summary>
Public Class Dictionary
#Region "Data Members"
    Private mFilename As String
    Private mNumWords As Long
    Private daDict As System.Data.OleDb.OleDbDataAdapter
    Private mDataSet As System.Data.DataSet
    'Vowels and Consonants control
    Private Const MaxVowelLen As Integer = 4
    Private Const MaxConsonantLen As Integer = 4
#End Region

#Region "Properties"
    ''' <summary>
    ''' Changes only the file AddWord and RemoveWord write; rows already loaded stay.
    ''' </summary>
    WriteOnly Property Filename() As String
        Set(ByVal value As String)
            mFilename = value
        End Set
    End Property
#End Region


#Region "Functions and Subs"
    Public Sub New(ByVal DictFilename As String, Optional ByVal MaxWordSize As Integer = 6, Optional ByVal MinWordSize As Integer = 3)
        LoadFile(DictFilename, MaxWordSize, MinWordSize)
    End Sub
    Private Function LoadFile(ByVal DictFile As String, ByVal MaxWordSize As Integer, ByVal MinWordSize As Integer) As Long
        mFilename = Trim$(DictFile)

        Dim dacb As System.Data.OleDb.OleDbCommandBuilder

        Dim mDBConnection As System.Data.OleDb.OleDbConnection
        mDBConnection = New System.Data.OleDb.OleDbConnection()
        ' Data Source is the application folder and the file name in the query acts as the table.
        ' HDR=NO makes the first line data and names the column F1.
        mDBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
            System.AppDomain.CurrentDomain.BaseDirectory & ";Extended Properties=""text;HDR=NO;FMT=Delimited"""

        Try
            mDBConnection.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Dim SQLStat As String
        ' E.g. MaxWordSize 6 and MinWordSize 3 load only words of 3 to 6 letters, so Check is
        ' False for any other length.
        SQLStat = "SELECT * FROM " & mFilename & " WHERE len(F1)<= " & CStr(MaxWordSize) & _
            " AND len(F1)>= " & CStr(MinWordSize)
        daDict = New System.Data.OleDb.OleDbDataAdapter(SQLStat, mDBConnection)
        dacb = New System.Data.OleDb.OleDbCommandBuilder(daDict)
        mDataSet = New System.Data.DataSet()
        daDict.Fill(mDataSet)
        ' The adapter opens the connection again for each Refresh.
        mDBConnection.Close()
    End Function
    ''' <summary>
    ''' Rereads the file, replacing every in-memory row.
    ''' </summary>
    Public Sub Refresh()
        mDataSet.Clear()
        daDict.Fill(mDataSet)
    End Sub
    Public Function Check(ByVal Word As String) As Boolean
        Dim ids() As System.Data.DataRow

        ' A word PlausibleWord rejects is reported missing even if the file holds it.
        If Not PlausibleWord(Word) Then Return False

        ' Doubling the apostrophe escapes it inside the filter string.
        ids = mDataSet.Tables(0).Select("F1='" & Replace(Word, "'", "''") & "'")
        If ids.GetLength(0) > 0 Then Return True
        Return False
    End Function
    Public Function LikeWord(ByVal Word As String) As Boolean
        Dim ids() As System.Data.DataRow

        ids = mDataSet.Tables(0).Select("F1 LIKE '" & Replace(Word, "'", "''") & "%'")
        If ids.GetLength(0) > 0 Then Return True
        Return False

    End Function
    ''' <summary>
    ''' The word goes to both the in-memory table and the file, so no Refresh is needed. A word
    ''' already in the table is not added again, even one that Check calls implausible.
    ''' </summary>
    Public Function AddWord(ByVal Word As String) As Boolean
        If mDataSet.Tables(0).Select("F1='" & Replace(Trim$(Word), "'", "''") & "'").Length > 0 Then
            Return False
        Else
            Dim FileHandle As Integer
            Dim dRow As System.Data.DataRow
            dRow = mDataSet.Tables(0).NewRow
            dRow(0) = Trim$(Word)
            mDataSet.Tables(0).Rows.Add(dRow)
            FileHandle = FreeFile()
            FileOpen(FileHandle, System.AppDomain.CurrentDomain.BaseDirectory & mFilename, OpenMode.Append)
            PrintLine(FileHandle, Trim$(Word))
            FileClose(FileHandle)
            Return True
        End If
    End Function
    Public Function RemoveWord(ByVal Word As String) As Boolean
        Dim w As String
        Dim InFile As Integer
        Dim OutFile As Integer
        Dim Directory As String
        Dim ids() As System.Data.DataRow

        Word = Trim$(Word)
        ids = mDataSet.Tables(0).Select("F1='" & Replace(Word, "'", "''") & "'")
        If ids.Length > 0 Then
            For Each id As System.Data.DataRow In ids
                ' Deleted rows drop out of later Select results, matching the file rewrite below.
                id.Delete()
            Next

            'In order to delete a word from the file,
            'Read all the dictionary words to a different file
            'Exclude the specified word to be removed then copy the new file
            Directory = System.AppDomain.CurrentDomain.BaseDirectory
            InFile = FreeFile()
            FileOpen(InFile, Directory & mFilename, OpenMode.Input)
            OutFile = FreeFile()
            FileOpen(OutFile, Directory & "Temp.boggle.txt", OpenMode.Output)

            While Not EOF(InFile)
                w = LineInput(InFile)
                If w <> Word Then
                    PrintLine(OutFile, w)
                End If
            End While
            FileClose(InFile, OutFile)

            Kill(Directory & mFilename)
            Rename(Directory & "Temp.boggle.txt", Directory & mFilename)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rejects any run of four vowels or four consonants; y counts as a consonant. E.g. "strength"
    ''' fails on n-g-t-h.
    ''' </summary>
    Public Function PlausibleWord(ByVal Word As String) As Boolean
        'Examine whether the composition of the word is disallowed
        Dim i, Vowels, Consonants As Integer
        Dim c As Char

        Word = Trim(Word)

        'Do not check less than 4 letter words
        If Len(Word) < MaxVowelLen Then Return True

        For i = 1 To Len(Word)
            c = GetChar(Word, i)
            If InStr("aeiou", c) > 0 Then
                Vowels += 1
                ' A vowel ends the consonant run, and a consonant ends the vowel run below.
                Consonants = 0
            Else
                Consonants += 1
                Vowels = 0
            End If
            If Vowels = MaxVowelLen Or Consonants = MaxConsonantLen Then Return False
        Next

        'if control reached here, then the word passed the test, it's plausible.
        Return True
    End Function
#End Region
End Class
