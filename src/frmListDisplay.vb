''' <summary>
''' Shows a word list in a list view, lets the user narrow it by substring or by exact length, and
''' marks in red the words that also appear in a second list, with a score summary and word-length
''' charts. Setting WordArray stores the full list and renders it. MarkItems must follow, because it
''' only colours items already in the view and appends the common count to the title that
''' RenderArray has just rewritten. Each filter re-renders from the stored full list and then
''' re-marks with the stored common list and score, so filters never stack on one another. The
''' profile, trace and dictionary actions expect the owning form to be a frmMain.
''' </summary>
Public Class frmListDisplay

    Private Structure WordProfile
        Dim Length As Integer
        Dim Compi As Integer
        Dim Human As Integer
    End Structure
    ''' <summary>
    ''' Full unfiltered word list, used from index 1 upward (slot 0 is never read). Every filter
    ''' starts again from this list.
    ''' </summary>
    Private mArray() As String
    ''' <summary>
    ''' Number of items in the view after the last render. It is the denominator of the common-word
    ''' percentage in MarkItems.
    ''' </summary>
    Private mArrayLength As Integer
    ''' <summary>
    ''' Words shared with the player, kept so that filters can re-mark the view and BuildProfile and
    ''' CalculateScores can reuse them.
    ''' </summary>
    Private mCommArray() As String
    Private mLength() As Integer
    Private mProfile() As WordProfile
    Private mScore As Scores

    Private WithEvents fBrowser As WebBrowser

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public WriteOnly Property WordArray() As String()
        Set(ByVal Value As String())
            mArray = Value
            ' Rendering right away means that MarkItems, which exits while mArrayLength is zero,
            ' has items to mark.
            Me.RenderArray(mArray)
        End Set
    End Property
    Private Sub RenderArray(ByVal Array2Show As String(), Optional ByVal LettSequence As String = "", Optional ByVal MinLenght As Integer = 3)
        Dim i As Integer

        Me.lvDisplay.Items.Clear()
        ' Resetting the count here lets an empty or Nothing input leave MarkItems with nothing to
        ' do.
        Me.mArrayLength = 0
        If Array2Show Is Nothing Then
            Me.Text = "Viewer - No words to show"
            Exit Sub
        End If
        For i = 1 To UBound(Array2Show)
            ' With the default empty sequence, InStr returns a positive position for a non-empty
            ' word, so the whole list is shown. Otherwise only words that contain the sequence are
            ' kept.
            If InStr(Array2Show(i), LettSequence) > 0 Then
                Me.mArrayLength += 1
                Me.lvDisplay.Items.Add(Array2Show(i))
            End If
        Next

        Me.tabsMain.SelectedIndex = 0
        Me.lvDisplay.Select()
        ' Overwriting the title here removes the common-word suffix that MarkItems added after the
        ' previous render.
        Me.Text = "Viewer - " & mArrayLength & " words"

    End Sub
    Public Sub New(ByVal Columns As Integer)
        MyBase.New()

        InitializeComponent()
        ' Adds a single left-aligned "Word" column, 60 pixels wide.
        Me.lvDisplay.Columns.Add("Word", 60, HorizontalAlignment.Left)

    End Sub
    Public Sub MarkItems(ByVal WordArray() As String, Optional ByVal Score As Scores = Nothing)

        Dim mItem As ListViewItem
        Dim mCount As Integer
        Dim s As String, mPercent As String
        Dim i As Integer
        '** Leave now if we're given an empty list or we have nothing to identify 
        If WordArray Is Nothing Then Exit Sub
        ' Besides the empty-list case, this guard keeps the percentage in the title from dividing
        ' by zero.
        If Me.mArrayLength = 0 Then Exit Sub

        ' Stored even when no item matches, so later filters can re-mark the view.
        mCommArray = WordArray
        ' ** Mark the items in common with computer on the list to display red
        For Each mItem In Me.lvDisplay.Items
            s = mItem.Text
            For i = 1 To UBound(WordArray)
                If s = WordArray(i) Then
                    mCount += 1
                    mItem.ForeColor = Color.Red
                    Exit For
                End If
            Next
        Next
        '** Calculate player scores
        If Score Is Nothing Then
            CalculateScores()
        Else
            mScore = Score
            mPercent = "Computer     : " & mScore.CompiPoints & "  Points  " & vbCrLf
            mPercent &= "Your score   : " & mScore(0) & "  Points  ( "
            ' Player points as a share of the computer's points. For example, 50 against 200 gives
            ' 25.
            mPercent &= CInt(100 * mScore(0) / mScore.CompiPoints) & " %)"
            Me.lblScore.Text = mPercent
        End If

        ' For example, 10 marked items out of 40 shown gives "[Common - 10  (25 %)]".
        Me.Text = Me.Text & "  [Common - " & CStr(mCount) & "  (" & CStr(CInt(100 * mCount / Me.mArrayLength)) & " %)]"

    End Sub
    Private Sub CalculateScores()

        ' Nothing to calculate into until a Scores object has been handed to MarkItems.
        If Me.mScore Is Nothing Then Exit Sub
        Me.mScore.Reset()
        ' The computer is credited with the full list, not the filtered view.
        Me.mScore.CompiWords = Me.mArray
        '** Clear player scores
        Me.mScore.PlayerWords(0, "Boggler") = Me.mCommArray

    End Sub
    Private Sub frmListDisplay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Select Case e.KeyChar
            ' Chr(Keys.Escape) is character 27. The other keys run the same actions as the
            ' matching menu items.
            Case Chr(Keys.Escape)
                Me.Close()
            Case "\"
                Call Me.FilterByLetters()
            Case "="
                Call Me.FilterByLength()
            Case "'"
                Call Me.IlluminateWord()
            Case "["
                Call Me.ShowProfile()
            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Returns a 1-based array of the words whose length equals Size, grown by one slot for each
    ''' match. For example, {_, "cat", "tree", "dog"} with Size 3 gives {_, "cat", "dog"}, so its
    ''' UBound equals the match count. If no word matches, or Array is Nothing, the result is
    ''' Nothing.
    ''' </summary>
    Private Function FilterArray(ByVal Size As Integer, ByVal Array() As String) As String()

        Dim i As Integer, j As Integer
        If Not Array Is Nothing Then
            For i = 1 To UBound(Array)
                If Len(Array(i)) = Size Then
                    j += 1
                    ReDim Preserve FilterArray(j)
                    FilterArray.SetValue(Array(i), j)
                End If
            Next
        End If

    End Function
    Private Sub lvDisplay_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDisplay.ItemActivate

        If Me.lvDisplay.SelectedItems.Count = 0 Then Exit Sub
        statPanel.Text = "Please wait ..."
        lvDisplay.Cursor = Cursors.WaitCursor

        With Me.lvDisplay.SelectedItems(0)
            If Len(.Text) = 0 Then Exit Sub
            ' The browser is created on first use and then reused. Its NavigateComplete event
            ' clears the wait status set above.
            If fBrowser Is Nothing Then fBrowser = New WebBrowser(Nothing)
            fBrowser.LookupWord(Trim(.Text))
        End With

    End Sub
    Private Sub fBrowser_NavigateComplete() Handles fBrowser.NavigateComplete
        Me.statPanel.Text = "See Browser window for word meaning."
        lvDisplay.Cursor = Cursors.Default
    End Sub
    Private Sub frmListDisplay_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Shown modally, the form is only hidden when it closes, so the instance and its word lists
        ' stay available to show again.

    End Sub
    Private Sub BuildProfile()

        Dim i As Integer
        ' Lengths 3 to 9 go into slots 1 to 7, so length 3 lands in slot 1. The Human counts are
        ' filled only once a common list exists.
        ReDim Me.mProfile(9)
        If Me.mArray Is Nothing Then Exit Sub
        For i = 3 To 9
            Me.mProfile(i - 2).Length = i
            Me.mProfile(i - 2).Compi = UBound(FilterArray(i, Me.mArray))
        Next
        If Me.mCommArray Is Nothing Then Exit Sub

        For i = 3 To 9
            Me.mProfile(i - 2).Human = UBound(FilterArray(i, Me.mCommArray))
        Next

    End Sub
    Private Sub mnuProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProfile.Click
        Call Me.ShowProfile()
    End Sub
    Private Sub mnuFilterLett_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFilterLett.Click
        Call Me.FilterByLetters()
    End Sub
    Private Sub mnuFilterLen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFilterLen.Click
        Call Me.FilterByLength()
    End Sub
    Private Sub mnuTrace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTrace.Click
        Call Me.IlluminateWord()
    End Sub
    Private Sub FilterByLength()
        Dim mNewArray() As String
        Dim mSeq As String
        Dim mLen As Integer

        mSeq = InputBox("Length of word", "Filter by length")
        ' Val reads the leading number, so "12abc" gives 12 and a blank or cancelled box gives 0.
        ' CInt then rounds, so "4.6" becomes 5.
        mLen = CInt(Val(mSeq))

        ' A length of 0 restores the full list instead of filtering.
        If mLen = 0 Then
            Me.RenderArray(Me.mArray)
            Me.MarkItems(Me.mCommArray, Me.mScore)
            Exit Sub
        End If
        mNewArray = Me.FilterArray(mLen, Me.mArray)
        Me.RenderArray(mNewArray)
        Me.MarkItems(Me.mCommArray, Me.mScore)

    End Sub
    Private Sub FilterByLetters()
        Dim mSeq As String

        ' Cancelling the box returns an empty string, which shows every word again.
        mSeq = InputBox("String to search", "Search String")
        Me.RenderArray(Me.mArray, mSeq)
        Me.MarkItems(Me.mCommArray, Me.mScore)

    End Sub
    Private Sub IlluminateWord()
        If Me.lvDisplay.SelectedItems.Count = 0 Then Exit Sub
        ' DirectCast throws when the owner is some other form type. Without an owner, mMain is
        ' Nothing and the next call fails.
        Dim mMain As frmMain = DirectCast(Me.Owner, frmMain)
        mMain.IlluminateWord(Me.lvDisplay.SelectedItems(0).Text)

    End Sub
    Private Sub ShowProfile()
        Dim mMain As frmMain = DirectCast(Me.Owner, frmMain)
        ' Incidence is computed from the full list, whatever filter is currently applied.
        mMain.CalcIncidence(Me.mArray)
        mMain.ShowIncidence()

    End Sub
    Private Sub mnuRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        Dim s As String
        Dim mResult As Boolean
        If Me.lvDisplay.SelectedItems.Count = 0 Then Exit Sub
        s = Me.lvDisplay.SelectedItems(0).Text
        If Len(s) = 0 Then
            MsgBox("No word selected")
            Exit Sub
        End If
        Dim mParent As frmMain = DirectCast(Me.Owner, frmMain)
        ' Checking first separates a word missing from the dictionary from a removal that fails.
        If Not mParent.mDict.Check(s) Then
            MsgBox("Word is not in the dictionary")
            Exit Sub
        End If

        Try
            mResult = mParent.mDict.RemoveWord(s)
            If mResult Then
                MsgBox("Word has been removed from the dictionary" & vbCrLf & "It will no longer be used the next time you start the program")
            Else
                MsgBox("Word could not be removed from the dictionary")
            End If
        Catch w As Exception
            MsgBox(w.Message)
        End Try
        Me.statBar.Panels(0).Text = "Reloading the dictionary. Please wait...."
        ' The reload runs after the Try block, whether the removal succeeded, failed or threw.
        mParent.mDict.Refresh()
        Me.statBar.Panels(0).Text = "Ready."

    End Sub

    Private Sub tabsMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabsMain.SelectedIndexChanged

        Select Case Me.tabsMain.SelectedTab.Name
            Case "tabGraph"
                ' Charts are rebuilt each time the graph tab is selected, so they reflect the
                ' current score.
                Call Me.RefreshCharts()
            Case "tabWords"
        End Select

    End Sub
    Private Sub RefreshCharts()
        If Me.mScore Is Nothing Then
            Me.chrtProfile.Visible = False
            Me.chrtCommSize.Visible = False
        Else
            Me.chrtProfile.Visible = True
            Me.chrtCommSize.Visible = True
            Call Me.ShowProfileChart()
        End If

    End Sub
    Private Sub ShowProfileChart()
        If Me.mScore Is Nothing Then Exit Sub

        Dim iDist() As Integer
        Dim hDist() As Integer
        Dim mCompiNumWords As Integer, mPlayerNumWords As Integer
        Dim i As Integer
        Dim v As Integer()
        Dim minWordLen As Integer = Me.mScore.MinWordLength
        Dim maxWordLen As Integer = Me.mScore.MaxWordLength
        ' The X values are the word lengths from the minimum to the maximum. For example, a
        ' minimum of 3 and a maximum of 9 give seven entries, 3 to 9.
        ReDim v(maxWordLen - minWordLen)
        For i = 0 To UBound(v)
            v(i) = i + minWordLen
        Next
        iDist = Me.mScore.CompDist()
        hDist = Me.mScore.PlayerDist(0)

        Me.chrtProfile.Series("Computer").Points.Clear()
        Me.chrtProfile.Series("Computer").Points.DataBindXY(v, New Integer()() {iDist})
        Me.chrtProfile.Series("You").Points.Clear()
        Me.chrtProfile.Series("You").Points.DataBindXY(v, New Integer()() {hDist})
        Me.chrtProfile.Invalidate()

        '** Show values relative to total numbers of words (as %)
        mCompiNumWords = Me.mScore.CompNumWords()
        mPlayerNumWords = Me.mScore.PlayerNumWords
        For i = 0 To maxWordLen - minWordLen
            ' Converts counts into a share of each side's total word count. For example, 5
            ' computer words of length 4 out of 50 becomes 10. A total of zero leaves the raw
            ' counts in place.
            If mCompiNumWords > 0 Then iDist(i) = CInt(100 * iDist(i) / mCompiNumWords)
            If mPlayerNumWords > 0 Then hDist(i) = CInt(100 * hDist(i) / mPlayerNumWords)
        Next

        Me.chrtCommSize.Series("Computer").Points.Clear()
        Me.chrtCommSize.Series("Computer").Points.DataBindXY(v, New Integer()() {iDist})
        Me.chrtCommSize.Series("You").Points.Clear()
        Me.chrtCommSize.Series("You").Points.DataBindXY(v, New Integer()() {hDist})
        Me.chrtCommSize.Invalidate()

    End Sub
End Class
