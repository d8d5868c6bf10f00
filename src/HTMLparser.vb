Public Class HTMLparser
    Private mPath As String
    Private mDoc As mshtml.HTMLDocument

    Public Sub New(ByVal Document As mshtml.HTMLDocument)
        mDoc = Document
    End Sub

    'returns the node specified in the XML path e.g. div:3/p:5/a:1/
    'If only one node then form name:1/
    'Must terminate with a "/" 
    'The nodeName is the case sensitive tag name, while the colon-number gives
    'the position in that node at the current level - not all levels
    'Positions start from 1
    Public Function SelectSingleNode(ByVal Path As String) As mshtml.IHTMLElement
        Dim nCnt As Integer
        Dim strNodeInfo() As String

        mPath = Path
        ' A trailing "/" leaves an empty last segment, which ends the walk. An empty first segment
        ' returns body itself.
        Dim NodesArray() As String = Split(Path, "/")
        Dim elem As mshtml.IHTMLElement = mDoc.body
        For nCnt = 0 To UBound(NodesArray)
            If Len(NodesArray(nCnt)) = 0 Then Exit For
            strNodeInfo = Split(NodesArray(nCnt), ":")
            ' A segment without ":n" means the first element with that tag.
            If strNodeInfo.Length = 1 Then
                ReDim Preserve strNodeInfo(1)
                strNodeInfo(1) = "1"
            End If
            Try
                ' A non-numeric index makes CInt throw before getElem is reached.
                elem = getElem(elem, strNodeInfo(0), CInt(strNodeInfo(1)))
            Catch ex As Exception
                Throw ex
            End Try

        Next
        Return elem
    End Function

    Public Function SelectNodes(ByVal Path As String) As mshtml.IHTMLElement()
        mPath = Path
    End Function

    'returns the XML path given an HtmlElement 
    'useful for quickly identifying the exact component in a HTML document
    Public Function PathOf(ByVal Node As mshtml.IHTMLElement) As String
        Dim strRetVal As String

        ' Recursion stops at a direct child of body, so the result has the form SelectSingleNode
        ' reads, e.g. "DIV:2/P:1/". The node must lie inside body.
        If Node.parentElement Is mDoc.body Then
            strRetVal = Node.tagName & ":" & PosOfNode(Node) & "/"
            Return strRetVal
        End If
        strRetVal = PathOf(Node.parentElement) & _
                    Node.tagName & ":" & _
                    PosOfNode(Node) & "/"

        Clipboard.SetDataObject(strRetVal)
        Return strRetVal
    End Function

    'find the position of this node within the node
    'the node is always one level down
    'need pos of current node within this element
    Private Function PosOfNode(ByVal Node As mshtml.IHTMLElement) As Integer
        Dim eChild As mshtml.IHTMLElement
        Dim colInner As mshtml.IHTMLElementCollection = Node.parentElement.children
        Dim nPos As Integer

        For Each eChild In colInner
            ' Only siblings with the same tag are counted, starting at 1. This mirrors getElem, so
            ' a path round-trips.
            If eChild.tagName = Node.tagName Then
                nPos += 1
                If eChild Is Node Then
                    Return nPos
                End If
            End If
        Next


    End Function

    'searches the child elements for matching Name and Index pair
    'When found returns the Node
    'Throws an error when either name does not exist or index is longer in 
    'length then the number of children in the node
    Private Function getElem(ByVal FromElem As mshtml.IHTMLElement, _
                             ByVal Name As String, _
                             ByVal Index As Integer) As mshtml.IHTMLElement
        Dim eNode As mshtml.IHTMLElement
        Dim nPos As Integer

        ' A previous step that found nothing is reported with the message-only exception.
        If FromElem Is Nothing Then Throw New NodeNotFoundException
        Dim colInnerNodes As mshtml.IHTMLElementCollection = _
                            FromElem.children
        For Each eNode In colInnerNodes
            ' Index must be 1 or more. With 0, the first child is returned whatever its tag.
            If eNode.tagName = Name Then nPos += 1
            If nPos = Index Then
                Return eNode
            End If
        Next
        Throw New NodeNotFoundException(Name, Index)
    End Function

End Class

Public Class NodeNotFoundException
    Inherits ApplicationException
    Public Sub New()
        MyBase.New("Node could not be found in the HTMLelement")
    End Sub

    Public Sub New(ByVal NodeName As String, ByVal Index As Integer)
        MyBase.New("Node '" & NodeName & "(" & Index & ")' could not be found")
    End Sub

    Public Sub New(ByVal NodeName As String, ByVal Index As Integer, _
                    ByVal inner As Exception)
        MyBase.New("Node '" & NodeName & "(" & Index & ")' could not be found", inner)
    End Sub
End Class
