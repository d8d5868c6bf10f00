Public Class IntegerArray

    'Needed to pass datatypes that are not US ASCII compatible to a string
    'used to helkp the serialisation oprocess
    'need to do the convrsion from int to string,  as internal array will change
    'as the dictionary is being searched. These array arguments are passed by reference.
    '
    'Storageis ~8MB, so therefira about 31% more than "Word\nh".
    'Within private data set, LZW coding was > 3MB (39%)        
    '             ASC-headered(encoded) short strings ~3.7MB (45%!!!! Also size is 10%(???) less than 10%.

    Private mArray() As Integer
    Private mString As String

    'to serialise an array of integers
    'e.g. "AB%CD%EF" for "0341%0342%0344"
    'Each entry is Hex number seperaated by EOY characters ("%")
    'Necessary for serialisation. List of nodes only done using recursion
    Public Function StringForm(Optional ByVal IntArray() As Integer = Nothing) As String
        ' Without an argument, the last array given or parsed is reused.
        If Not IntArray Is Nothing Then mArray = IntArray
        ' Returns Nothing when no array has ever been set.
        If Not mArray Is Nothing Then
            Dim strTemp() As String
            ReDim strTemp(UBound(mArray))
            For nCnt As Integer = 0 To UBound(mArray)
                ' Hex gives uppercase digits without padding, e.g. {255, 16} becomes "FF%10".
                ' Negative values come out as eight hex digits and read back to the same value
                ' through "&H".
                strTemp(nCnt) = Hex(mArray(nCnt))
            Next
            Return Join(strTemp, "%")
        End If
    End Function

    'returns the array from the string of coded hex digits
    Public Function ArrayForm(Optional ByVal StrInput As String = Nothing) As Integer()
        Dim nCnt As Integer
        ' Without an argument, only the last string passed here is reused. StringForm does not set
        ' it.
        If Not StrInput Is Nothing Then mString = StrInput
        If Not mString Is Nothing Then
            Dim strTemp() As String = Split(mString, "%")
            ReDim mArray(UBound(strTemp))
            For nCnt = 0 To UBound(mArray)
                mArray(nCnt) = CInt("&H" & strTemp(nCnt))
            Next nCnt
            Return mArray
        End If
    End Function


End Class
