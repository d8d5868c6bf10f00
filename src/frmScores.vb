' Shows a modal dialog listing the top 20 scores for one grid size, optionally filtered to one
' player, and lets the user pick a game to replay. ShowHighScores sets up the combo boxes, fills
' the list, sets mLoaded and then blocks in ShowDialog. The combo handlers change mPlayer or
' mGridSize and rebuild the list through ShowTopScoresGrid. On return the caller gets the final
' grid size and the chosen game ID, which is 0 if no game was picked.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Public Class frmScores
  Inherits System.Windows.Forms.Form

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

  End Sub

  Private mDataConx As OleDbConnection
  Private mdaScores As OleDbDataAdapter
  Private mdsScores As DataSet
  Private mHiScores As New HiScores()
  Private mUser As PlayerProfiles
  Private mScores As Scores
  Private mGridSize As Integer = 4
  Private mPlayer As String = "*"
  ''' <summary>
  ''' Stays False while ShowHighScores sets the initial combo selections, so the change handlers do
  ''' not rebuild the grid during setup.
  ''' </summary>
  Private mLoaded As Boolean
  Private mSelectedGame As Integer = 0

  Public Sub New(ByVal Connection As OleDbConnection, _
                 Optional ByVal GridSize As Integer = 4, _
                 Optional ByVal PlayerName As String = "Boggler")

    Me.New()

    mGridSize = GridSize
    mDataConx = Connection
    mScores = New Scores(mDataConx, mGridSize)

  End Sub

  Public Function ShowHighScores(ByVal PlayerList() As String, Optional ByVal Row As Integer = 0) As Integer()

    ' Grid sizes are listed from 4 upward, so size 4 maps to index 0 and size 5 to index 1.
    cbGridSize.SelectedIndex = mGridSize - 4

    LoadPlayerList(PlayerList)

    tcMain.SelectedIndex = 0

    ShowTopScoresGrid(Row)
    mLoaded = True

    ShowDialog()

    Dim res(1) As Integer
    res(0) = mGridSize
    res(1) = mSelectedGame

    Return res

  End Function

  Private Sub LoadPlayerList(ByVal List() As String)

    cbPlayer.Items.Clear()
    ' Slot 0 of the caller's array is overwritten and becomes the "all players" entry, which the
    ' player handler maps to "*".
    List(0) = "All Players"
    cbPlayer.Items.AddRange(List)
    cbPlayer.SelectedIndex = 0

  End Sub

  Private Sub ShowTopScoresGrid(ByVal SelectedRow As Integer)

    mScores.GridSize = mGridSize
    lvScores.Items.Clear()
    Dim selectStr As String = mHiScores.GetSelectStr(mPlayer, mGridSize, 20)
    Dim ds As DataSet = mScores.TopScores(selectStr)

    Dim itmX As ListViewItem
    With ds.Tables(0)
      For i As Integer = 1 To ds.Tables(0).Rows.Count
        itmX = New ListViewItem
        itmX.Text = i
        itmX.SubItems.Add(CType(.Rows(i - 1)("GameDate"), Date).ToString("dd MMM, HH:mm"))
        itmX.SubItems.Add(GetString4Field(.Rows(i - 1), "Player"))
        itmX.SubItems.Add(GetString4Field(.Rows(i - 1), "PlayerScore"))

        ' Player score as a whole-number percent of the computer's score, for example 45 against
        ' 60 gives 4500 \ 60 = 75.
        itmX.SubItems.Add(((CType(.Rows(i - 1)("PlayerScore"), Integer) * 100) \ CType(.Rows(i - 1)("CompuScore"), Integer)).ToString)
        itmX.SubItems.Add(mGridSize.ToString)
        itmX.SubItems.Add(GetString4Field(.Rows(i - 1), "GameID"))

        lvScores.Items.Add(itmX)
      Next
    End With

    ' SelectedRow is a 1-based rank, and 0 selects nothing.
    If SelectedRow > 0 Then lvScores.Items(SelectedRow - 1).Selected = True
    lvScores.Select()

  End Sub

  Private Function GetString4Field(ByVal Row As DataRow, ByVal ColName As String) As String

    If IsDBNull(Row(ColName)) Then
      Return ""
    Else
      Return CType(Row(ColName), String)
    End If

  End Function

  Private Sub ShowProgressGraph()

  End Sub

  Private Sub frmScores_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                    Handles MyBase.Closing

    ' The connection handed to the constructor is closed here, so the caller cannot reuse it after
    ' the dialog.
    mDataConx.Close()
    mDataConx = Nothing
    mdaScores = Nothing
    mdsScores = Nothing

  End Sub

  Private Sub cbPlayer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPlayer.SelectedIndexChanged

    If Not mLoaded Then Return

    If cbPlayer.SelectedIndex = 0 Then
      mPlayer = "*"
    Else
      mPlayer = cbPlayer.SelectedItem.ToString
    End If
    ShowTopScoresGrid(0)

  End Sub

  Private Sub cbGridSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGridSize.SelectedIndexChanged

    If Not mLoaded Then Return

    mGridSize = CType(cbGridSize.SelectedItem.ToString, Integer)
    ShowTopScoresGrid(0)

  End Sub

  Private Sub frmScores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                         Handles MyBase.KeyPress

    If e.KeyChar = Chr(Keys.Escape) Then Close()

  End Sub

  Private Sub cReplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cReplay.Click

    If lvScores.SelectedItems.Count > 0 Then
      ' Sub-item 6 is the GameID column added last in ShowTopScoresGrid.
      mSelectedGame = CType(lvScores.SelectedItems(0).SubItems(6).Text, Integer)
      Close()
    Else
      MsgBox("Please select at least one game from the list")
    End If

  End Sub
End Class
