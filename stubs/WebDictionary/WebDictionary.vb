' Stand-in for the web dictionary site, which cannot be reached here: a small HTTP server on this
' machine. "mono WebDictionary.exe <port>" answers http://127.0.0.1:<port>/define/<word> with a
' page holding the word's senses from WordNet (Debian's wordnet, "wn <word> -over") in the first
' DIV of its body, and a page saying so for a word WordNet does not know.
Imports System.Net

Module WebDictionary
    Sub Main(ByVal Args() As String)
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:" & Args(0) & "/")
        Listener.Start()
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim Word As String = WebUtility.UrlDecode(Context.Request.Url.Segments.Last).Trim.ToLower
            Dim Page() As Byte = Text.Encoding.UTF8.GetBytes(PageOf(Word))
            Context.Response.ContentType = "text/html; charset=utf-8"
            Context.Response.OutputStream.Write(Page, 0, Page.Length)
            Context.Response.Close()
        Loop
    End Sub

    Private Function PageOf(ByVal Word As String) As String
        Dim Html As New Text.StringBuilder("<html><head><title>" & WebUtility.HtmlEncode(Word) & "</title></head><body>")
        Html.Append("<h1>" & WebUtility.HtmlEncode(Word) & "</h1><div>")
        Dim Found As Boolean
        For Each Line As String In Senses(Word)
            If Line.StartsWith("Overview of ") Then
                Html.Append("<h2>" & WebUtility.HtmlEncode(Line) & "</h2>")
                Found = True
            ElseIf Line.Length > 0 AndAlso Char.IsDigit(Line(0)) Then
                Html.Append("<p>" & WebUtility.HtmlEncode(Line) & "</p>")
            End If
        Next
        If Not Found Then Html.Append("<p>No entry for '" & WebUtility.HtmlEncode(Word) & "' in WordNet.</p>")
        Return Html.Append("</div></body></html>").ToString
    End Function

    Private Function Senses(ByVal Word As String) As String()
        If Word.Length = 0 OrElse Not Word.All(Function(c) Char.IsLetter(c) OrElse c = "-"c) Then Return New String() {}
        Dim Info As New ProcessStartInfo("wn", Word & " -over") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using Wn As Process = Process.Start(Info)
            Dim Output As String = Wn.StandardOutput.ReadToEnd()
            Wn.WaitForExit()
            Return Output.Split({vbLf}, StringSplitOptions.None).Select(Function(l) l.Trim).ToArray
        End Using
    End Function
End Module
