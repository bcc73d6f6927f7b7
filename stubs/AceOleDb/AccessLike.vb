' Stand-in for the Microsoft ACE OLEDB 12.0 provider: LIKE as Access matches it. Registered as
' SQLite's like(pattern, value), which SQLite calls for "value LIKE pattern". Case is ignored for
' every letter (not only ASCII); % is any run of characters, _ one character, and [...] a
' character class ([!...] negated). An empty class [] stands for nothing, so [[] is a literal [ and
' []] a literal ].
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

<SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class AccessLike
    Inherits SqliteFunction

    Private Shared ReadOnly m_Patterns As New Dictionary(Of String, Regex)

    Public Overrides Function Invoke(args() As Object) As Object
        If args(0) Is Nothing OrElse IsDBNull(args(0)) OrElse args(1) Is Nothing OrElse IsDBNull(args(1)) Then Return DBNull.Value
        Dim value As String = Convert.ToString(args(1), CultureInfo.InvariantCulture)
        Return If(ToRegex(Convert.ToString(args(0), CultureInfo.InvariantCulture)).IsMatch(value), 1, 0)
    End Function

    Private Shared Function ToRegex(pattern As String) As Regex
        SyncLock m_Patterns
            Dim re As Regex = Nothing
            If m_Patterns.TryGetValue(pattern, re) Then Return re

            Dim sb As New StringBuilder("^")
            Dim i As Integer = 0
            Do While i < pattern.Length
                Dim c As Char = pattern(i)
                Dim close As Integer = If(c = "["c, pattern.IndexOf("]"c, i + 1), -1)
                If c = "%"c Then
                    sb.Append(".*")
                ElseIf c = "_"c Then
                    sb.Append(".")
                ElseIf close > 0 Then
                    Dim body As String = pattern.Substring(i + 1, close - i - 1)
                    If body <> "" Then
                        sb.Append("[")
                        If body.Length > 1 AndAlso body(0) = "!"c Then
                            sb.Append("^")
                            body = body.Substring(1)
                        End If
                        ' Inside the class only "-" keeps its meaning (a range).
                        For Each b As Char In body
                            If b = "\"c OrElse b = "["c OrElse b = "]"c OrElse b = "^"c Then sb.Append("\")
                            sb.Append(b)
                        Next
                        sb.Append("]")
                    End If
                    i = close
                Else
                    sb.Append(Regex.Escape(c.ToString()))
                End If
                i += 1
            Loop
            sb.Append("$")

            re = New Regex(sb.ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
            m_Patterns.Add(pattern, re)
            Return re
        End SyncLock
    End Function

End Class
