''' <summary>
''' Drives frmUser from the Manage Players menu: adding a player, adding the same name again,
''' pressing Remove and Select with no selection and with two, removing two players and choosing the
''' one left as default. The window title and Settings.xml must then name that player, and Users
''' must hold one row; Settings.xml is restored afterwards. A second test loads the form through its
''' Load handler against an emptied store.
''' </summary>
Public Class PlayerTests
    Inherits ProgramTest

    <Fact>
    Public Sub ManagePlayersAddsRemovesAndSelects()
        ResetDatabase()
        Dim SettingsFile As String = AppPath & "Settings.xml"
        Dim Saved As String = IO.File.ReadAllText(SettingsFile)
        Try
            OnUI(Sub()
                     Dim Main As frmMain = NewMain()
                     Dim Listed As New List(Of String)
                     Dim Messages As New List(Of String)
                     WithDialogs(Sub() Click(Main, "mnuManagePlayers"),
                         Sub(f)
                             If Not TypeOf f Is frmUser Then Return
                             Dim Players As ListView = Field(f, "lvPlayers")
                             Dim Press = Sub(Button As String) Messages.AddRange(WithDialogs(Sub() CType(Field(f, Button), Button).PerformClick(), Sub(m) m.Close()))
                             Assert.True(Players.Items(0).Selected)
                             CType(Field(f, "tUserName"), TextBox).Text = "Ann"
                             ' The second add of the same name adds no row and shows no message,
                             ' as Listed and Messages show.
                             Press("cAdd")
                             Press("cAdd")
                             CType(Field(f, "tUserName"), TextBox).Text = "Bob"
                             Press("cAdd")
                             Listed.AddRange(Players.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                             ' With nothing selected, Remove and Select each give one message.
                             Players.SelectedItems.Clear()
                             Press("cRemove")
                             Press("mSelect")
                             Players.Items(0).Selected = True
                             Players.Items(2).Selected = True
                             Press("mSelect")
                             ' Both selected players, the first and the third, are removed, which
                             ' leaves Ann.
                             Press("cRemove")
                             Listed.Add("|")
                             Listed.AddRange(Players.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                             Players.SelectedItems.Clear()
                             Players.Items(0).Selected = True
                             Press("mSelect")
                         End Sub)
                     Assert.Equal({"Boggler", "Ann", "Bob", "|", "Ann"}, Listed)
                     Assert.Equal({"Please select the player to remove", "Please select a player", "Please select only one player"}, Messages)
                     Assert.Equal("Boggle - Ann", Main.Text)
                     Main.Dispose()
                 End Sub)
            Assert.Contains("<DefaultPlayer>Ann</DefaultPlayer>", IO.File.ReadAllText(SettingsFile))
            ' Only Ann remains in the Users table.
            Assert.Equal(1, Query("SELECT * FROM Users").Rows.Count)
        Finally
            IO.File.WriteAllText(SettingsFile, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub ManagePlayersShowsAnEmptyStore()
        ResetDatabase()
        OnUI(Sub()
                 Dim Users As New frmUser
                 Users.Connection = Connection()
                 ' The form is never shown, so its Load handler is called directly.
                 Invoke(Users, "frmUser_Load", Users, EventArgs.Empty)
                 ' ResetDatabase left Users empty, so the list has no rows.
                 Assert.Equal(0, CType(Field(Users, "lvPlayers"), ListView).Items.Count)
                 Users.Dispose()
             End Sub)
    End Sub
End Class
