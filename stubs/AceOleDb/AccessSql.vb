' Stand-in for the Microsoft ACE OLEDB 12.0 provider: turns the Access SQL the program sends into
' SQLite SQL by general rules. It works on tokens, so text inside '...' literals is never touched.
'  - #hh:mm:ss# becomes '1899-12-30 hh:mm:ss', the way Access keeps a time-only value. A dated
'    #...# literal (month/day/year) becomes 'yyyy-MM-dd HH:mm:ss'.
'  - "text" is a string literal in Access and becomes 'text'.
'  - A name after a dot is quoted, so reserved words work: firm_main.alter -> firm_main."alter".
'  - = TRUE, <> TRUE, = FALSE and <> FALSE become tests against 0, because Access stores True as
'    -1 and the data may hold 1. Any other TRUE is -1 and FALSE is 0.
'  - a & b & c becomes (COALESCE(a,'') || COALESCE(b,'') || COALESCE(c,'')). Access's & treats
'    Null as '' and binds tighter than LIKE and comparisons, hence the brackets.
'  - FROM ( SELECT ... ) with no alias: Access keeps the inner qualified names t.c visible outside.
'    Each inner select item t.c is named "t.c", and t.c in the enclosing query then means it.
' LIKE itself is matched by AccessLike.
Imports System.Globalization
Imports System.Text

Public Module AccessSql

    ' Words that end an operand of &, or that cannot be a derived table's alias.
    Private ReadOnly StopWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "AND", "OR", "NOT", "XOR", "EQV", "IMP", "LIKE", "IS", "IN", "BETWEEN", "ESCAPE", "SELECT", "DISTINCT",
        "FROM", "WHERE", "GROUP", "ORDER", "BY", "HAVING", "ON", "AS", "JOIN", "LEFT", "RIGHT", "INNER", "OUTER",
        "UNION", "CASE", "WHEN", "THEN", "ELSE", "END", "ASC", "DESC"}

    Private ReadOnly Operators As New HashSet(Of String) From {"(", ")", ",", ";", "=", "<>", "<", ">", "<=", ">=", "!=", "&"}

    Public Function ToSqlite(sql As String) As String
        Dim t As List(Of String) = Tokenize(sql)

        ' Rules on single tokens.
        For i As Integer = 0 To t.Count - 1
            Dim s As String = t(i)
            Dim prev As Integer = PrevSig(t, i)
            If s.Length > 1 AndAlso s(0) = """"c Then
                t(i) = "'" & s.Substring(1, s.Length - 2).Replace("""""", """").Replace("'", "''") & "'"
            ElseIf s.Length > 1 AndAlso s(0) = "#"c Then
                t(i) = DateLiteral(s.Substring(1, s.Length - 2))
            ElseIf IsWord(s) AndAlso prev >= 0 AndAlso t(prev) = "." Then
                t(i) = """" & s & """"
            ElseIf s.Equals("TRUE", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then
                Dim isTrue As Boolean = s.Equals("TRUE", StringComparison.OrdinalIgnoreCase)
                If prev >= 0 AndAlso (t(prev) = "=" OrElse t(prev) = "<>") Then
                    t(prev) = If((t(prev) = "=") = isTrue, "<>", "=")
                    t(i) = "0"
                Else
                    t(i) = If(isTrue, "-1", "0")
                End If
            End If
        Next

        ' a & b & ...: each operand runs over names, literals, arithmetic and bracketed groups,
        ' and stops at a comparison, a comma, an unmatched bracket or a keyword.
        Dim amp As Integer = t.IndexOf("&")
        Do While amp >= 0
            Dim first As Integer = amp
            Dim last As Integer = amp
            Dim j As Integer = amp - 1
            Do While j >= 0
                If t(j) = ")" Then
                    j = Partner(t, j)
                    first = j
                ElseIf IsOperand(t(j)) Then
                    first = j
                ElseIf Not IsBlank(t(j)) Then
                    Exit Do
                End If
                j -= 1
            Loop
            Dim amps As New List(Of Integer) From {amp}
            j = amp + 1
            Do While j < t.Count
                If t(j) = "(" Then
                    j = Partner(t, j)
                    last = j
                ElseIf t(j) = "&" Then
                    amps.Add(j)
                ElseIf IsOperand(t(j)) Then
                    last = j
                ElseIf Not IsBlank(t(j)) Then
                    Exit Do
                End If
                j += 1
            Loop
            amps.Add(last + 1)
            Dim sb As New StringBuilder("(")
            Dim from As Integer = first
            For Each a As Integer In amps
                If from > first Then sb.Append(" || ")
                sb.Append("COALESCE(").Append(String.Concat(t.GetRange(from, a - from)).Trim()).Append(",'')")
                from = a + 1
            Next
            For k As Integer = first To last
                t(k) = ""
            Next
            t(first) = sb.Append(")").ToString()
            amp = t.IndexOf("&")
        Loop

        ' FROM ( SELECT ... ) with no alias.
        For i As Integer = 0 To t.Count - 1
            If Not t(i).Equals("FROM", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim open As Integer = NextSig(t, i)
            If open < 0 OrElse t(open) <> "(" Then Continue For
            Dim sel As Integer = NextSig(t, open)
            If sel < 0 OrElse Not t(sel).Equals("SELECT", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim close As Integer = Partner(t, open)
            Dim after As Integer = NextSig(t, close)
            If after >= 0 AndAlso (IsName(t(after)) OrElse t(after).Equals("AS", StringComparison.OrdinalIgnoreCase)) Then Continue For

            ' Name each inner select item of the form t.c as "t.c".
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim item As New List(Of Integer)
            For j As Integer = sel + 1 To close
                If t(j) = "(" Then
                    item.Add(j)
                    j = Partner(t, j)
                ElseIf t(j) = "," OrElse t(j).Equals("FROM", StringComparison.OrdinalIgnoreCase) OrElse j = close Then
                    If item.Count = 3 AndAlso t(item(1)) = "." AndAlso IsName(t(item(0))) AndAlso IsName(t(item(2))) Then
                        Dim name As String = Unquote(t(item(0))) & "." & Unquote(t(item(2)))
                        names.Add(name)
                        t(item(2)) &= " AS """ & name & """"
                    End If
                    If t(j) <> "," Then Exit For
                    item.Clear()
                ElseIf Not IsBlank(t(j)) Then
                    item.Add(j)
                End If
            Next

            ' In the enclosing query (outside the derived table), t.c becomes "t.c".
            Dim lo As Integer = EnclosingOpen(t, i)
            Dim hi As Integer = If(lo < 0, t.Count, Partner(t, lo))
            For k As Integer = lo + 1 To hi - 1
                If (k < open OrElse k > close) AndAlso t(k) = "." Then
                    Dim a As Integer = PrevSig(t, k)
                    Dim b As Integer = NextSig(t, k)
                    If a >= 0 AndAlso b >= 0 AndAlso IsName(t(a)) AndAlso IsName(t(b)) AndAlso names.Contains(Unquote(t(a)) & "." & Unquote(t(b))) Then
                        t(a) = """" & Unquote(t(a)) & "." & Unquote(t(b)) & """"
                        t(k) = ""
                        t(b) = ""
                    End If
                End If
            Next
        Next

        Return String.Concat(t)
    End Function

    ' Splits into whitespace, '...' and "..." literals, `...`, [...] and #...#, words, numbers,
    ' two-character operators and single characters.
    Private Function Tokenize(sql As String) As List(Of String)
        Dim t As New List(Of String)
        Dim i As Integer = 0
        Do While i < sql.Length
            Dim c As Char = sql(i)
            Dim j As Integer = i + 1
            If Char.IsWhiteSpace(c) Then
                Do While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j))
                    j += 1
                Loop
            ElseIf c = "'"c OrElse c = """"c Then
                ' A doubled quote stays inside the literal.
                Do While j < sql.Length
                    If sql(j) = c Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = c Then j += 1 Else Exit Do
                    End If
                    j += 1
                Loop
                j = Math.Min(j + 1, sql.Length)
            ElseIf c = "`"c OrElse c = "["c OrElse c = "#"c Then
                Dim k As Integer = sql.IndexOf(If(c = "["c, "]"c, c), j)
                If k > 0 Then j = k + 1
            ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                Do While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                    j += 1
                Loop
            ElseIf Char.IsDigit(c) Then
                Do While j < sql.Length AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                    j += 1
                Loop
            ElseIf j < sql.Length AndAlso Array.IndexOf({"<>", "<=", ">=", "!=", "||"}, sql.Substring(i, 2)) >= 0 Then
                j += 1
            End If
            t.Add(sql.Substring(i, j - i))
            i = j
        Loop
        Return t
    End Function

    ' A time-only literal gets Access's day zero, 1899-12-30.
    Private Function DateLiteral(text As String) As String
        Dim d As DateTime = DateTime.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault)
        If d.Date = DateTime.MinValue Then d = New DateTime(1899, 12, 30).Add(d.TimeOfDay)
        Return d.ToString("\'yyyy-MM-dd HH:mm:ss\'", CultureInfo.InvariantCulture)
    End Function

    Private Function IsBlank(s As String) As Boolean
        Return s.Trim() = ""
    End Function

    Private Function IsWord(s As String) As Boolean
        Return Char.IsLetter(s(0)) OrElse s(0) = "_"c
    End Function

    ' A plain name that is no keyword, or a quoted one.
    Private Function IsName(s As String) As Boolean
        Return (IsWord(s) AndAlso Not StopWords.Contains(s)) OrElse s(0) = """"c OrElse s(0) = "`"c OrElse s(0) = "["c
    End Function

    Private Function IsOperand(s As String) As Boolean
        Return Not IsBlank(s) AndAlso Not Operators.Contains(s) AndAlso Not StopWords.Contains(s)
    End Function

    Private Function Unquote(s As String) As String
        Return If(IsWord(s), s, s.Substring(1, s.Length - 2))
    End Function

    Private Function PrevSig(t As List(Of String), i As Integer) As Integer
        Do
            i -= 1
        Loop While i >= 0 AndAlso IsBlank(t(i))
        Return i
    End Function

    Private Function NextSig(t As List(Of String), i As Integer) As Integer
        Do
            i += 1
        Loop While i < t.Count AndAlso IsBlank(t(i))
        Return If(i < t.Count, i, -1)
    End Function

    ' The matching bracket of the "(" or ")" at i.
    Private Function Partner(t As List(Of String), i As Integer) As Integer
        Dim stp As Integer = If(t(i) = "(", 1, -1)
        Dim depth As Integer = 0
        Do
            If t(i) = "(" Then depth += stp
            If t(i) = ")" Then depth -= stp
            If depth = 0 Then Return i
            i += stp
        Loop While i >= 0 AndAlso i < t.Count
        Return If(stp > 0, t.Count - 1, 0)
    End Function

    ' The unmatched "(" before i, or -1.
    Private Function EnclosingOpen(t As List(Of String), i As Integer) As Integer
        Dim depth As Integer = 0
        For k As Integer = i - 1 To 0 Step -1
            If t(k) = ")" Then depth += 1
            If t(k) = "(" Then
                If depth = 0 Then Return k
                depth -= 1
            End If
        Next
        Return -1
    End Function

End Module
