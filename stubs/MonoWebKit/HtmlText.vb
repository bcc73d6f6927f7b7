' Stand-in for a browser engine's layout: turns a page's HTML into plain text, tags dropped, a line
' per block, entities decoded, each link written as "[text]" and noted with its address.
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Mono.WebKit

    Friend Module HtmlText

        Friend Class Link
            Public Start As Integer
            Public Length As Integer
            Public Href As String
        End Class

        Private Const Ci As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Private ReadOnly Hidden As New Regex("<!--.*?-->|<(head|style|script|title)\b.*?</\1\s*>", Ci)
        Private ReadOnly Tag As New Regex("<(/?)([a-z][a-z0-9]*)([^>]*)>|<[!?/][^>]*>", Ci)
        Private ReadOnly Blocks As New HashSet(Of String)(
            "p div tr li ul ol dl dt dd table fieldset legend h1 h2 h3 h4 h5 h6 hr pre blockquote center form address caption body html".Split(" "c))

        ''' <summary>
        ''' No CSS is read, so text that a style hides still comes out here, where a browser would
        ''' not show it.
        ''' </summary>
        Friend Function ToText(ByVal html As String, ByVal links As List(Of Link)) As String
            Dim sb As New StringBuilder
            Dim link As Link = Nothing
            html = Hidden.Replace(html, "")
            Dim pos = 0
            For Each m As Match In Tag.Matches(html)
                AddText(sb, html.Substring(pos, m.Index - pos))
                pos = m.Index + m.Length
                Dim name = m.Groups(2).Value.ToLowerInvariant()
                Dim closing = m.Groups(1).Value = "/"
                Select Case name
                    Case "a"
                        If Not closing AndAlso Attribute(m.Groups(3).Value, "href") IsNot Nothing Then
                            link = New Link With {.Start = sb.Length, .Href = Attribute(m.Groups(3).Value, "href")}
                            sb.Append("[")
                        ElseIf closing AndAlso link IsNot Nothing Then
                            TrimEnd(sb)
                            sb.Append("]")
                            link.Length = sb.Length - link.Start
                            links.Add(link)
                            link = Nothing
                        End If
                    Case "img"
                        ' An image shows its alt text; a linked one without it shows its file name.
                        Dim alt = Attribute(m.Groups(3).Value, "alt")
                        If String.IsNullOrEmpty(alt) AndAlso link IsNot Nothing Then
                            alt = If(Attribute(m.Groups(3).Value, "src"), "").Split("?"c)(0)
                            alt = alt.Substring(alt.LastIndexOfAny({"/"c, "\"c}) + 1)
                        End If
                        AddText(sb, alt)
                    Case "br"
                        TrimEnd(sb)
                        sb.Append(vbLf)
                    Case "td", "th"
                        ' A table cell is only set off by a tab, so columns do not line up as they
                        ' do in a browser's table layout.
                        If Not closing AndAlso sb.Length > 0 AndAlso sb(sb.Length - 1) <> vbLf Then sb.Append(vbTab)
                    Case Else
                        If Blocks.Contains(name) Then NewLine(sb)
                End Select
            Next
            AddText(sb, html.Substring(pos))
            Return sb.ToString()
        End Function

        ' Runs of white space become one space, and none is kept at the start of a line.
        Private Sub AddText(ByVal sb As StringBuilder, ByVal raw As String)
            If String.IsNullOrEmpty(raw) Then Return
            Dim t = WebUtility.HtmlDecode(Regex.Replace(raw, "\s+", " ")).Replace(ChrW(160), " "c)
            If sb.Length = 0 OrElse Char.IsWhiteSpace(sb(sb.Length - 1)) Then t = t.TrimStart()
            sb.Append(t)
        End Sub

        Private Sub NewLine(ByVal sb As StringBuilder)
            TrimEnd(sb)
            If sb.Length > 0 AndAlso sb(sb.Length - 1) <> vbLf Then sb.Append(vbLf)
        End Sub

        Private Sub TrimEnd(ByVal sb As StringBuilder)
            While sb.Length > 0 AndAlso (sb(sb.Length - 1) = " "c OrElse sb(sb.Length - 1) = vbTab)
                sb.Length -= 1
            End While
        End Sub

        Private Function Attribute(ByVal attributes As String, ByVal name As String) As String
            Dim m = Regex.Match(attributes, "\b" & name & "\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))", Ci)
            If Not m.Success Then Return Nothing
            Return WebUtility.HtmlDecode(m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value)
        End Function

    End Module

End Namespace
