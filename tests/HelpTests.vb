''' <summary>
''' Checks the two help menu paths and the About box. The test points MONO_HELP_VIEWER at a shell
''' script that appends each launch's arguments to a log, then opens the help file and one of its
''' topics through frmMain, expecting one log line per launch. It also checks that About shows a
''' splash form modally and that its OK button hides it.
''' </summary>
Public Class HelpTests
    Inherits ProgramTest

    <Fact>
    Public Sub HelpOpensTheHelpFileAndItsTopicsInTheViewer()
        Dim Viewer As String = AppPath & "viewer.sh"
        Dim Record As String = AppPath & "viewer.log"
        IO.File.WriteAllText(Viewer, "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & Record & "'" & vbLf)
        Process.Start("chmod", "+x '" & Viewer & "'").WaitForExit()
        ' Removed first so that lines from an earlier run never satisfy the wait for exactly two
        ' lines.
        IO.File.Delete(Record)
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Viewer)
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 Click(Main, "mnuHelp")
                 Main.ShowHelp("bogg0003.htm")
                 Main.Dispose()
             End Sub)
        ' Polls for up to ten seconds and does not fail on timeout; a launch that never happened
        ' shows up in the asserts below.
        RunUntil(Function() IO.File.Exists(Record) AndAlso IO.File.ReadAllLines(Record).Length = 2, 10)
        Dim Lines() As String = IO.File.ReadAllLines(Record)
        ' Both viewers run at once and may write in either order; the file alone sorts first.
        Array.Sort(Lines, StringComparer.Ordinal)
        Assert.Equal(AppPath & "Boggle.chm", Lines(0).Trim)
        Assert.Contains(AppPath & "Boggle.chm", Lines(1))
        Assert.Contains("bogg0003.htm", Lines(1))
    End Sub

    <Fact>
    Public Sub AboutShowsTheSplashUntilClosed()
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 Dim Shown As New List(Of Form)
                 WithDialogs(Sub() Click(Main, "mnuAbout"), Sub(f)
                                                               Shown.Add(f)
                                                               CType(Field(f, "cOK"), Button).PerformClick()
                                                           End Sub)
                 Assert.IsType(Of frmSplash)(Shown.Single)
                 Assert.False(Shown(0).Visible)
                 Main.Dispose()
             End Sub)
    End Sub
End Class
