Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a player would: reads and calls their private members, and
''' answers the modal dialogs they open. Every form lives on one thread, as Windows Forms under
''' Mono wants.
''' </summary>
Public Module Helpers
    Public ReadOnly AppPath As String = AppFolder()
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Private Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private UIThread As Threading.Thread

    ' The program's folder ends in a separator when it starts on its own, and its code relies on
    ' that; the test runner's domain gives it without one.
    Private Function AppFolder() As String
        Dim Setup As AppDomainSetup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", Flags).GetValue(AppDomain.CurrentDomain)
        If Not Setup.ApplicationBase.EndsWith("/") Then Setup.ApplicationBase &= "/"
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ' A WithEvents field of the forms is a property over a field of another name.
    Public Function Field(ByVal Target As Object, ByVal Name As String) As Object
        Dim Member As FieldInfo = Target.GetType.GetField(Name, Flags)
        If Member Is Nothing Then Return Target.GetType.GetProperty(Name, Flags).GetValue(Target)
        Return Member.GetValue(Target)
    End Function

    Public Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType.GetField(Name, Flags).SetValue(Target, Value)
    End Sub

    Public Function Invoke(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Try
            Return Target.GetType.GetMethod(Name, Flags).Invoke(Target, Args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' Runs a test's body on the thread that holds every form, and rethrows what it throws.
    ''' </summary>
    Public Sub OnUI(ByVal Body As Action)
        If UIThread Is Nothing Then
            UIThread = New Threading.Thread(Sub()
                                                For Each Item As Action In Work.GetConsumingEnumerable
                                                    Item()
                                                Next
                                            End Sub)
            UIThread.IsBackground = True
            UIThread.SetApartmentState(Threading.ApartmentState.STA)
            UIThread.Start()
        End If
        Dim Failure As Exception = Nothing
        Dim Done As New Threading.ManualResetEventSlim
        Work.Add(Sub()
                     Try
                         Body()
                     Catch ex As Exception
                         Failure = ex
                     End Try
                     Done.Set()
                 End Sub)
        Done.Wait()
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString, Failure)
    End Sub

    ''' <summary>
    ''' Runs Action, answering each modal form it opens with Answer, and returns the texts of
    ''' the message boxes shown meanwhile.
    ''' </summary>
    Public Function WithDialogs(ByVal Action As Action, ByVal Answer As Action(Of Form)) As List(Of String)
        Dim Shown As New List(Of String)
        Dim Seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim Watch As New Timer With {.Interval = 200}
        AddHandler Watch.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If Not Seen.Contains(f) AndAlso f.Visible AndAlso f.Modal Then
                                           Seen.Add(f)
                                           If f.GetType.Name = "MessageBoxForm" Then Shown.Add(CStr(Field(f, "msgbox_text")))
                                           Answer(f)
                                       End If
                                   Next
                               End Sub
        Watch.Start()
        Try
            Action()
        Finally
            Watch.Stop()
        End Try
        Return Shown
    End Function

    ''' <summary>
    ''' Answers an InputBox with Text, or cancels it when Text is Nothing.
    ''' </summary>
    Public Sub AnswerInput(ByVal Box As Form, ByVal Text As String)
        If Text Is Nothing Then
            Box.Close()
            Return
        End If
        Box.Controls.OfType(Of TextBox).First.Text = Text
        Box.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    Public Function NewMain() As frmMain
        Dim f As New frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function
End Module

Public Module Data
    ''' <summary>
    ''' Empties the test folder's own copy of the database.
    ''' </summary>
    Public Sub ResetDatabase()
        Using Conx As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & AppPath & "Boggle.mdb"), Cmd As Mono.Data.Sqlite.SqliteCommand = Conx.CreateCommand
            Conx.Open()
            Cmd.CommandText = "DELETE FROM Users; DELETE FROM Games"
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Query(ByVal Sql As String) As DataTable
        Dim Table As New DataTable
        Using Conx As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & AppPath & "Boggle.mdb"), _
              Adapter As New Mono.Data.Sqlite.SqliteDataAdapter(Sql, Conx)
            Adapter.Fill(Table)
        End Using
        Return Table
    End Function

    ' The program's own OleDbConnection, named late as System.Data has one of the same name.
    Public Function Connection() As Object
        Dim Conx As Object = Activator.CreateInstance(GetType(frmMain).Assembly.GetType("System.Data.OleDb.OleDbConnection"))
        Conx.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AppPath & "Boggle.mdb"
        Return Conx
    End Function

    ''' <summary>
    ''' A grid whose letters are given row by row, e.g. {"gina", "qqqq", ...}.
    ''' </summary>
    Public Function GridOf(ByVal ParamArray Rows() As String) As BoggleGrid
        Dim Grid As New BoggleGrid("letters.txt", Rows.Length)
        Dim Letters(Rows.Length, Rows.Length) As Char
        For r As Integer = 1 To Rows.Length
            For c As Integer = 1 To Rows.Length
                Letters(r, c) = Rows(r - 1)(c - 1)
            Next
        Next
        SetField(Grid, "mLetters", Letters)
        Return Grid
    End Function
End Module

''' <summary>
''' Each test class inherits this, so that the program's folder is set before any test runs.
''' </summary>
Public MustInherit Class ProgramTest
    Protected Sub New()
        Assert.EndsWith("/", AppPath)
    End Sub
End Class

''' <summary>
''' Plays on frmMain as a player does: menu items, keys in its text boxes and the clock.
''' </summary>
Public Module Play
    Public Sub Click(ByVal Main As Form, ByVal Item As String)
        CType(Field(Main, Item), MenuItem).PerformClick()
    End Sub

    Public Sub Enter(ByVal Main As Form, ByVal Box As String, ByVal Text As String)
        CType(Field(Main, Box), TextBox).Text = Text
        Invoke(Main, Box & "_KeyPress", Main, New KeyPressEventArgs(Chr(13)))
    End Sub

    Public Function Label(ByVal Main As Form, ByVal Name As String) As Label
        Return Field(Main, Name)
    End Function

    ''' <summary>
    ''' Lets the program run until Done or the time is up.
    ''' </summary>
    Public Sub RunUntil(ByVal Done As Func(Of Boolean), ByVal Seconds As Integer)
        Dim Limit As Date = Now.AddSeconds(Seconds)
        While Not Done() AndAlso Now < Limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Plays a short game in which the player guesses two of the words the first computer player
    ''' found, found while the game is paused; returns them.
    ''' </summary>
    Public Function PlayGameSharingTwoWords(ByVal Main As frmMain) As String()
        SetDuration(Main, 3)
        ' A grid of many words, started as High Scores replays a game.
        Invoke(Main, "StartGame", 700000001)
        Click(Main, "mnuPause")
        Dim Players() As CompiPlayer = Field(Main, "mCP")
        RunUntil(Function() Players.All(Function(p) Not CType(Field(p, "mTimer"), Timers.Timer).Enabled), 10)
        Dim Shared2() As String = Players(0).WordsGuessed.Skip(1).Take(2).ToArray
        For Each Word As String In Shared2
            Enter(Main, "tWord", Word)
        Next
        Click(Main, "mnuPause")
        WithDialogs(Sub() RunUntil(Function() Main.Text.Contains("[Score"), 20), Sub(f) f.Close())
        Return Shared2
    End Function

    ''' <summary>
    ''' Sets how long a game of the grid size lasts, in the settings the form has loaded.
    ''' </summary>
    Public Sub SetDuration(ByVal Main As Form, ByVal Seconds As Integer)
        For Each Node As Xml.XmlNode In CType(Field(Main, "mSettings"), Xml.XmlDocument).SelectNodes("Settings/Grid/Duration")
            Node.InnerText = CStr(Seconds)
        Next
    End Sub

    ''' <summary>
    ''' A word of the dictionary that traces on the grid.
    ''' </summary>
    Public Function WordOnGrid(ByVal Grid As BoggleGrid, ByVal Dict As Dictionary, ByVal Length As Integer) As String
        Dim Letters As String = LettersOf(Grid)
        For Each Word As String In IO.File.ReadLines(AppPath & "wordlist.txt")
            If Word.Length = Length AndAlso Word.All(Function(ch) Letters.Contains(ch)) AndAlso Dict.Check(Word) Then
                Try
                    Grid.TraceWord(Word)
                    Return Word
                Catch ex As Exception
                End Try
            End If
        Next
        Return Nothing
    End Function
End Module

Public Module Grids
    Public Function LettersOf(ByVal Grid As BoggleGrid) As String
        Dim Letters As String = ""
        For r As Integer = 1 To Grid.Size
            For c As Integer = 1 To Grid.Size
                Letters &= Grid(r, c)
            Next
        Next
        Return Letters
    End Function
End Module
