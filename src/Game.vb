''' <summary>
''' Holds the grid, grid size, game length and CompiPlayer used by one game.
''' </summary>
Public Class Game

    Private mGrid As BoggleGrid
    Private mGridSize As Integer
    Private mGameLength As Integer

    Private mCP As CompiPlayer

End Class
