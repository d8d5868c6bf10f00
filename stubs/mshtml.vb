' Stand-in for mshtml, Internet Explorer's DOM, which cannot be had here. The page is parsed
' with HtmlAgilityPack. The document's text is the text the browser stand-in shows; each element
' knows its span of that text, so the caret and the selection of the text box map to elements.
' Every node is wrapped once, so the same element always comes back as the same object.
Imports HtmlAgilityPack

Namespace Global.mshtml

    Public Interface IHTMLElement
        ReadOnly Property tagName() As String
        ReadOnly Property innerText() As String
        ReadOnly Property parentElement() As IHTMLElement
        ReadOnly Property children() As Object
    End Interface

    Public Interface IHTMLElementCollection
        Inherits IEnumerable
    End Interface

    Public Interface IHTMLTxtRange
        ReadOnly Property text() As String
    End Interface

    Public Class HTMLDocument
        Implements IHTMLTxtRange

        Private mElements As New Dictionary(Of HtmlNode, HTMLElement)
        Private mBody As HTMLElement
        Private mText As New System.Text.StringBuilder
        ' The text box that shows the page: its caret and selection.
        Private mView As TextBoxBase

        Public Sub New(ByVal Html As String, ByVal View As TextBoxBase)
            Dim Doc As New HtmlAgilityPack.HtmlDocument
            Doc.LoadHtml(Html)
            mView = View
            Dim Body As HtmlNode = Doc.DocumentNode.SelectSingleNode("//body")
            If Body Is Nothing Then Body = Doc.DocumentNode
            mBody = Wrap(Body)
            AddText(Body)
        End Sub

        Public ReadOnly Property Text() As String
            Get
                Return mText.ToString
            End Get
        End Property

        Public ReadOnly Property body() As IHTMLElement
            Get
                Return mBody
            End Get
        End Property

        ''' <summary>
        ''' The innermost element whose text holds the caret, else body.
        ''' </summary>
        Public ReadOnly Property activeElement() As IHTMLElement
            Get
                Dim Found As HTMLElement = mBody
                Dim Caret As Integer = mView.SelectionStart
                For Each Elem As HTMLElement In mElements.Values
                    If Elem.Start <= Caret AndAlso Caret < Elem.Finish AndAlso Elem.Finish - Elem.Start <= Found.Finish - Found.Start _
                        AndAlso Elem IsNot mBody Then Found = Elem
                Next
                Return Found
            End Get
        End Property

        Public ReadOnly Property selection() As HTMLDocument
            Get
                Return Me
            End Get
        End Property

        Public Function createRange() As IHTMLTxtRange
            Return Me
        End Function

        ' The selected text, Nothing when nothing is selected.
        Private ReadOnly Property SelectedText() As String Implements IHTMLTxtRange.text
            Get
                If mView.SelectionLength = 0 Then Return Nothing
                Return mView.SelectedText
            End Get
        End Property

        Friend Function Wrap(ByVal Node As HtmlNode) As HTMLElement
            If Node Is Nothing Then Return Nothing
            If Not mElements.ContainsKey(Node) Then mElements(Node) = New HTMLElement(Me, Node)
            Return mElements(Node)
        End Function

        Friend Function TextOf(ByVal Elem As HTMLElement) As String
            Return mText.ToString(Elem.Start, Elem.Finish - Elem.Start).Trim
        End Function

        ' Builds the page text; block elements start and end on their own lines.
        Private Sub AddText(ByVal Node As HtmlNode)
            Dim Block As Boolean = Array.IndexOf(New String() {"p", "div", "br", "li", "ul", "ol", "table", "tr", _
                "h1", "h2", "h3", "h4", "h5", "h6", "dl", "dt", "dd", "pre", "blockquote"}, Node.Name) >= 0
            If Node.NodeType = HtmlNodeType.Text Then
                mText.Append(HtmlEntity.DeEntitize(Node.InnerText))
                Return
            End If
            If Node.NodeType <> HtmlNodeType.Element AndAlso Node.NodeType <> HtmlNodeType.Document Then Return
            If Node.Name = "script" OrElse Node.Name = "style" OrElse Node.Name = "head" Then Return
            If Block AndAlso mText.Length > 0 AndAlso mText(mText.Length - 1) <> vbLf Then mText.Append(vbCrLf)
            Dim Elem As HTMLElement = Wrap(Node)
            Elem.Start = mText.Length
            For Each Child As HtmlNode In Node.ChildNodes
                AddText(Child)
            Next
            Elem.Finish = mText.Length
            If Block AndAlso mText.Length > 0 AndAlso mText(mText.Length - 1) <> vbLf Then mText.Append(vbCrLf)
        End Sub
    End Class

    Public Class HTMLElement
        Implements IHTMLElement, IHTMLElementCollection

        Private mDoc As HTMLDocument
        Private mNode As HtmlNode
        Friend Start, Finish As Integer

        Friend Sub New(ByVal Doc As HTMLDocument, ByVal Node As HtmlNode)
            mDoc = Doc
            mNode = Node
        End Sub

        Public ReadOnly Property tagName() As String Implements IHTMLElement.tagName
            Get
                Return mNode.Name.ToUpper
            End Get
        End Property

        Public ReadOnly Property innerText() As String Implements IHTMLElement.innerText
            Get
                Return mDoc.TextOf(Me)
            End Get
        End Property

        Public ReadOnly Property parentElement() As IHTMLElement Implements IHTMLElement.parentElement
            Get
                Return mDoc.Wrap(mNode.ParentNode)
            End Get
        End Property

        ' The element itself serves as the collection of its child elements.
        Public ReadOnly Property children() As Object Implements IHTMLElement.children
            Get
                Return Me
            End Get
        End Property

        Private Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim Elems As New List(Of IHTMLElement)
            For Each Child As HtmlNode In mNode.ChildNodes
                If Child.NodeType = HtmlNodeType.Element Then Elems.Add(mDoc.Wrap(Child))
            Next
            Return Elems.GetEnumerator
        End Function
    End Class

End Namespace
