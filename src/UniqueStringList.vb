Public Class UniqueStringList

    ''' <summary>
    ''' Items sit in 1 to mLength, and slot 0 stays empty.
    ''' </summary>
    Private mList() As String
    Private mLength As Integer

    Public ReadOnly Property SortedArray() As String()
        Get
            Dim Sorted() As String

            'Sort the list in place and return it
            Sorted = mList
            Array.Sort(Sorted)
            Return Sorted
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Return mLength
        End Get
    End Property

    Public Sub New()
        Clear()
    End Sub

    ''' <summary>
    ''' Returns False for an empty string or one already in the list. With no match the loop ends
    ''' with i at mLength + 1, where the new item goes.
    ''' </summary>
    Public Function Add(ByVal Element As String) As Boolean
        Dim i, ElemLen As Integer

        'Don't add empty elements
        ElemLen = Len(Element)
        If ElemLen = 0 Then
            Return False
        End If

        'Look for a match in the current array
        For i = 1 To mLength
            'I shouldn't do a string comparison unless 
            'the two strings have the same length

            'if the lengths match then go on to match the strings
            If ElemLen = Len(mList(i)) Then
                If Element = mList(i) Then
                    Return False
                End If
            End If
        Next

        'Not matched, so at i-1 the array is mLength long.
        'Add a new element to the array
        ReDim Preserve mList(i)

        'Assign the new value
        mList(i) = Element

        'Increment mLength 
        mLength = i

        'Return True - indicating that the element was successfully added
        Return True
    End Function

    'Add an entire array of Strings
    Public Function Merge(ByVal NewArray() As String) As Boolean
        Dim i As Integer
        If Not (NewArray Is Nothing) Then
            ' Unlike the list, NewArray is read from index 0. The empty slot of a SortedArray is
            ' skipped by Add since its length is 0, and Nothing is ignored.
            For i = 0 To UBound(NewArray)
                Add(NewArray(i))
            Next
        End If
    End Function

    Public Function Clear() As Boolean
        mLength = 0
        ' Leaves only the empty slot 0.
        ReDim mList(0)
    End Function

    Public Function getItem(ByVal Value As Integer) As String
        ' Valid indexes run from 1 to Length.
        Return mList(Value)
    End Function

End Class
