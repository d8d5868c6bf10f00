''' <summary>
''' Lets the user add, remove and pick players stored in a PlayerProfiles object. The Connection
''' setter must be called first, because it creates that object. Reading the default Players
''' property then marks the given player, shows the form modally and returns the same object after
''' the dialog closes. Each add or remove rebuilds the list from ListAll.
''' </summary>
Public Class frmUser

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    Private mUsers As PlayerProfiles

    Public WriteOnly Property Connection() As System.Data.OleDb.OleDbConnection
        Set(ByVal Value As System.Data.OleDb.OleDbConnection)
            OpenConnection(Value)
        End Set
    End Property

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the returned object holds any player chosen in
    ''' mSelect_Click.
    ''' </summary>
    Default Public ReadOnly Property Players(ByVal CurrentPlayer As String) As PlayerProfiles
        Get
            mUsers.SelectedPlayer = CurrentPlayer
            ShowDialog()
            Return mUsers
        End Get
    End Property

    Private Sub cAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cAdd.Click
        If mUsers.AddNew(Trim(tUserName.Text)) Then
            LoadPlayerListBox()
        End If
    End Sub

    Private Sub OpenConnection(ByVal DataConx As System.Data.OleDb.OleDbConnection)
        mUsers = New PlayerProfiles(DataConx)
    End Sub

    Private Sub cRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cRemove.Click
        Dim ls As ListViewItem
        Dim success As Boolean = True
        If lvPlayers.SelectedItems.Count = 0 Then
            MsgBox("Please select the player to remove")
            Exit Sub
        End If
        For Each ls In lvPlayers.SelectedItems
            ' And does not short-circuit, so every selected player is still removed after a
            ' failure; a single failure leaves success False.
            success = mUsers.Remove(ls.Text) And success
        Next
        LoadPlayerListBox()
        If Not success Then
            MsgBox("All players could not be removed. Please try later.")
        End If
    End Sub

    Private Sub frmUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadPlayerListBox()

    End Sub

    Private Sub LoadPlayerListBox()
        Dim users() As String = mUsers.ListAll
        lvPlayers.Items.Clear()
        Dim currentuser As String = mUsers.SelectedPlayer()
        Dim sel As Integer
        ' Index 0 of ListAll's array is skipped, so list item i-1 shows users(i); if users(2) is
        ' the current player, sel = 1. With no match, sel stays 0 and the first item is selected.
        For i As Integer = 1 To UBound(users)
            lvPlayers.Items.Add(users(i))
            If users(i) = currentuser Then
                sel = i - 1
            End If
        Next
        If lvPlayers.Items.Count > 0 Then lvPlayers.Items.Item(sel).Selected = True
        Me.Text = "Manage Players [" & currentuser & "]"
    End Sub

    Private Sub mSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mSelect.Click
        'Set the selected player to the user selected item.
        Dim count As Integer = lvPlayers.SelectedItems.Count
        If count = 0 Then
            MsgBox("Please select a player")
        ElseIf count = 1 Then
            mUsers.SelectedPlayer = lvPlayers.SelectedItems.Item(0).Text
            Me.Close()
        ElseIf count > 1 Then
            MsgBox("Please select only one player")
        End If

    End Sub

End Class
