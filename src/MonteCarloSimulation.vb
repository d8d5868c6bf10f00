Public Class MonteCarloSimulation

    Private Structure Distribution
        Public Element As String
        Public Occurs As Single
        Public Frequency As Single
        Public CummFreq As Single
    End Structure

    Private mNumOfElems As Integer
    Private mFreqArray() As Distribution
    Private mRandom As New Random

    Public Sub New(ByVal FreqDistFile As String)
        Dim nCnt As Integer
        Dim fSum As Single
        Dim strLine As String
        Dim strTemp() As String
        Dim fFree As Integer

        Randomize()
        nCnt = 0
        fFree = FreeFile()
        ' Each line is "element,count", and the path is relative to the application base
        ' directory.
        FileOpen(fFree, AppDomain.CurrentDomain.BaseDirectory & FreqDistFile, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
        Do Until EOF(fFree)
            nCnt += 1
            ' Slot 0 is left empty so that its CummFreq of 0 is the lower bound for the first
            ' element.
            ReDim Preserve mFreqArray(nCnt)
            strLine = LineInput(fFree)
            strTemp = Split(strLine, ",")
            mFreqArray(nCnt).Element = strTemp(0)
            mFreqArray(nCnt).Occurs = CSng(strTemp(1))
            fSum += CSng(strTemp(1))
        Loop

        For nPos As Integer = 1 To nCnt
            mFreqArray(nPos).Frequency = mFreqArray(nPos).Occurs / fSum
            ' E.g. counts A,3 and B,1 give A 0.75 with cumulative 0.75, and B 0.25 with cumulative
            ' 1.0.
            mFreqArray(nPos).CummFreq = mFreqArray(nPos - 1).CummFreq + mFreqArray(nPos).Frequency
        Next
        mNumOfElems = nCnt
        FileClose(fFree)
    End Sub

    Public WriteOnly Property GeneratorSeed() As Long
        Set(ByVal valSeed As Long)
            ' Randomize keeps only part of the seed, so seeds hundreds apart gave the same draws.
            ' A generator made from the whole seed gives every seed its own sequence, and the
            ' same seed the same sequence again.
            mRandom = New Random(CInt(valSeed))
        End Set
    End Property

    Public Function DrawOne() As String
        Dim fRnd As Double = mRandom.NextDouble()

        For nCnt As Integer = 1 To mNumOfElems
            ' An element is picked when the draw falls inside its cumulative band, from its lower
            ' bound up to its upper one; the last band also takes what the rounded sums leave
            ' above it. With the example above, 0.5 gives A.
            If fRnd >= mFreqArray(nCnt - 1).CummFreq And (fRnd < mFreqArray(nCnt).CummFreq Or nCnt = mNumOfElems) Then
                Return mFreqArray(nCnt).Element
            End If
        Next
    End Function
End Class
