' Draws tiles at random from a pool whose per-tile copy counts come from a file of tile,count
' lines, handing no tile out more often than its count until Reset. The constructor fills the
' 1-based DrawingSet and zeroes DrawnSample, which DrawOne and CheckEvent both raise.
Imports Microsoft.VisualBasic

Public Class FiniteDrawingSet
#Region "Data Members"
    Private DrawingSet() As Population
    Private DrawnSample() As Integer
    Private NumEvents As Integer
#End Region

    Public Sub New(ByVal Filename As String)
        Dim s As String
        Dim arr() As String
        Dim NumOfRecords As Integer

        Dim InFileStream As Integer = FreeFile()
        Try
            FileOpen(InFileStream, Filename, OpenMode.Input)
        Catch myex As System.IO.FileNotFoundException
            ' A missing or unreadable file leaves NumEvents at 0, so DrawOne returns Nothing and
            ' CheckEvent accepts every tile.
            Return
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try

        While Not EOF(InFileStream)
            NumOfRecords += 1
            ReDim Preserve DrawingSet(NumOfRecords)
            s = LineInput(InFileStream)
            arr = Split(s, ",")
            ' A line without a valid count keeps its slot with Numbers 0, so DrawOne never picks
            ' it.
            Try
                DrawingSet(NumOfRecords).Tile = arr(0)
                DrawingSet(NumOfRecords).Numbers = CInt(arr(1))
            Catch ex As Exception
            End Try
        End While
        NumEvents = NumOfRecords
        Reset()
        FileClose(InFileStream)
    End Sub

    Public Sub Reset()
        ReDim DrawnSample(NumEvents)
    End Sub
    Public Function DrawOne() As String
        Dim PickedUp As Integer
        If NumEvents = 0 Then Return Nothing

        Do
            ' CInt rounds to 0..NumEvents and 0 is redrawn; e.g. with 4 tiles, 0.9 gives 3.6,
            ' which picks tile 4. The loop ends only on a tile with copies left, so draws must
            ' stay within the sum of counts.
            PickedUp = CInt(Rnd() * NumEvents)
        Loop While PickedUp = 0 OrElse DrawnSample(PickedUp) >= DrawingSet(PickedUp).Numbers
        DrawnSample(PickedUp) += 1
        Return DrawingSet(PickedUp).Tile
    End Function
    Public Function CheckEvent(ByVal Tile As String) As Boolean
        Dim i As Integer
        ' An empty set or an unknown tile is accepted without counting.
        If NumEvents = 0 Then Return True
        For i = 1 To NumEvents
            If Tile = DrawingSet(i).Tile Then
                If DrawnSample(i) < DrawingSet(i).Numbers Then
                    DrawnSample(i) += 1
                    Return True
                Else
                    Return False
                End If
            End If
        Next
        Return True
    End Function

#Region "Data Structures Defintions"
    Private Structure Population
        Dim Tile As String
        Dim Numbers As Integer
    End Structure
#End Region

End Class
