' Form for browsing a folder of word files, where each file name is the word and the file's text
' is its description. The constructor stores the folder, then Initialize fills the 1-based name
' array mFiles and shows a random word. The random tab and the dictionary tab both read a file's
' text through LoadWordinTextBox. The dictionary list is filled only the first time its tab opens.
' Deleting a word removes its file, then rebuilds the array, the list and the random word.
Imports System.IO

Public Class frmWordBrowser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' File names are appended directly, so this path must end with a separator, as the default
    ''' "Words\" does.
    ''' </summary>
    Private mDirectory As String
    ''' <summary>
    ''' Index 0 is left empty and names sit in 1 to UBound; the array stays Nothing until an
    ''' existing folder is read.
    ''' </summary>
    Private mFiles() As String
    Private mListLoaded As Boolean

    Public Sub New(ByVal DirectoryPath As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        mDirectory = DirectoryPath

        ' Runs after InitializeComponent because it writes to lblWord and the description box.
        Initialize()

    End Sub

    Private Sub Initialize()
        Randomize()
        LoadFilelist()
        ShowRandomWord()

    End Sub

    Private Sub LoadFilelist()
        ' An empty path falls back to the Words folder under the application base directory; a
        ' missing folder leaves mFiles unchanged.
        If Len(mDirectory) = 0 Then
            mDirectory = AppDomain.CurrentDomain.BaseDirectory & "Words\"
        End If
        Dim directoryInfo As New DirectoryInfo(mDirectory)
        If Not directoryInfo.Exists Then
            Exit Sub
        End If

        Dim files() As FileInfo = directoryInfo.GetFiles
        Dim mNrOfFiles As Integer
        Dim I As Integer

        mNrOfFiles = files.Length
        ' ReDim takes an upper bound, so 3 files give indices 0 to 3 with 1 to 3 filled; 0 files
        ' give UBound 0.
        ReDim mFiles(mNrOfFiles)
        For I = 1 To mNrOfFiles
            mFiles(I) = files(I - 1).Name
        Next
    End Sub

    Private Sub LoadListView(Optional ByVal Refresh As Boolean = False)
        'Het geladen listview
        Dim I As Integer

        ' Without Refresh the list loads once; with Refresh it is cleared first so entries are not
        ' duplicated.
        If mListLoaded And Not Refresh Then Exit Sub
        If mFiles Is Nothing Then Exit Sub
        If Refresh Then lvWords.Items.Clear()
        For I = 1 To UBound(mFiles)
            lvWords.Items.Add(mFiles(I))
        Next I
        If lvWords.Items.Count > 0 Then
            ' Selecting the first item raises lvWords_SelectedIndexChanged, which loads its text.
            lvWords.Items(0).Selected = True
        End If
        mListLoaded = True
    End Sub

#Region "Tabcontrol"
    Private Sub tcMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tcMain.SelectedIndexChanged
        Select Case tcMain.SelectedTab.Name
            Case "tabRandom"
                ShowRandomWord()
            Case "tabDictionary"
                LoadListView()
        End Select
    End Sub
#End Region

#Region "Random Tab"
    Private Sub ShowRandomWord()
        Dim RandomID As Integer

        'Laadt een random woord en toont het
        If mFiles Is Nothing Then Exit Sub
        If UBound(mFiles) < 1 Then Exit Sub
        Do
            ' The product is rounded to Integer; with UBound 3, values 0 to 2.99 round to 0 to 3,
            ' and 0 is retried, leaving 1 to 3.
            RandomID = Rnd() * UBound(mFiles)
        Loop While RandomID <= 0
        lblWord.Text = mFiles(RandomID)
        LoadWordinTextBox(mFiles(RandomID), tDescRandom)
    End Sub

    Private Sub lvWords_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvWords.SelectedIndexChanged
        If lvWords.SelectedItems.Count = 0 Then Exit Sub
        LoadWordinTextBox(lvWords.SelectedItems(0).Text, tDescD)
    End Sub

    Private Sub LoadWordinTextBox(ByVal Word As String, ByRef TBox As TextBox)
        Dim Reader As StreamReader, FileName As String
        Try
            'Laadt een woord vanuit de text file in de richtige textbox
            FileName = mDirectory & Word
            Reader = New StreamReader(FileName)
            TBox.Text = Reader.ReadToEnd
            TBox.Select(0, 0)
            Reader.Close()
        Catch fnfe As FileNotFoundException
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Read Error")
        End Try

    End Sub

    Private Sub cNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cNext.Click
        ShowRandomWord()
    End Sub

#End Region

    Private Function TrimWordList(ByVal Age As Integer) As Integer

    End Function

    Private Function DeleteWord(ByVal Word As String) As Boolean

        'Verwijderd 1 word uit de word list
        Try
            Kill(mDirectory & Word)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Handles both menus; the word comes from the label or the selected list item, depending on
    ''' the open tab.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click, mnuDeleteR.Click
        'Deletes a word from the disk
        Dim CurrentWord As String

        If mFiles Is Nothing Then Exit Sub
        Select Case tcMain.SelectedTab.Name
            Case "tabRandom"
                CurrentWord = lblWord.Text
            Case "tabDictionary"
                If lvWords.SelectedItems.Count = 0 Then Exit Sub
                CurrentWord = lvWords.SelectedItems(0).Text
        End Select

        If DeleteWord(CurrentWord) Then
            MsgBox("Word '" & CurrentWord & "' removed from word list")
            LoadFilelist()
            LoadListView(True)
            ShowRandomWord()
        End If

    End Sub
End Class
