''' <summary>
''' Builds a new main form and checks that its 4 by 4 board holds single capital letters, that the
''' title names the default player and that the dictionary accepts "cat".
''' </summary>
Public Class StartTests
    Inherits ProgramTest
    <Fact>
    Public Sub StartShowsGridOfDefaultSizeAndPlayer()
        OnUI(Sub()
                 Dim Main As frmMain = NewMain()
                 Dim Tiles(,) As Label = Field(Main, "lblLetter")
                 ' An upper bound of 4 with loops from 1 means the letters sit at indices 1 to 4,
                 ' and index 0 is never checked.
                 Assert.Equal(4, UBound(Tiles, 1))
                 For i As Integer = 1 To 4
                     For j As Integer = 1 To 4
                         Assert.Matches("^[A-Z]$", Tiles(i, j).Text)
                     Next
                 Next
                 Assert.Equal("Boggle - Boggler", Main.Text)
                 Assert.True(Main.mDict.Check("cat"))
                 Main.Dispose()
             End Sub)
    End Sub
End Class
