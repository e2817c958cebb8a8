' Part of the System.Data.OleDb stand-in: Jet SQL rewritten for SQLite (outside string literals), and the Jet functions
' that the SQL calls, registered as SQLite functions. Dates are kept as 'yyyy-MM-dd HH:mm:ss' text (DATETIME columns
' read back as DateTime) and Yes/No values as -1 and 0 (YESNO columns read back as Boolean), as Jet does.
Imports System.Globalization
Imports System.Text

Namespace System.Data.OleDb

    Friend Module JetSql
        Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"

        Private Enum Kind
            Space
            Word
            Number
            Text
            Bracket
            JetDate
            Symbol
        End Enum

        Private Class Token
            Public Kind As Kind
            Public Text As String
            Public Sub New(ByVal kind As Kind, ByVal text As String)
                Me.Kind = kind
                Me.Text = text
            End Sub
            Public Function [Is](ByVal word As String) As Boolean
                Return Kind = Kind.Word AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
            End Function
        End Class

        Private Function Tokenize(ByVal sql As String) As List(Of Token)
            Dim tokens As New List(Of Token)
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim start As Integer = i
                If Char.IsWhiteSpace(c) Then
                    While i < sql.Length AndAlso Char.IsWhiteSpace(sql(i)) : i += 1 : End While
                    tokens.Add(New Token(Kind.Space, sql.Substring(start, i - start)))
                ElseIf c = "'"c OrElse c = """"c Then
                    i += 1
                    While i < sql.Length AndAlso Not (sql(i) = c AndAlso Not (i + 1 < sql.Length AndAlso sql(i + 1) = c))
                        i += If(sql(i) = c, 2, 1)
                    End While
                    i += 1
                    Dim body As String = sql.Substring(start + 1, Math.Max(0, Math.Min(i, sql.Length) - start - 2)).Replace(c & c, c)
                    tokens.Add(New Token(Kind.Text, "'" & body.Replace("'", "''") & "'"))
                ElseIf c = "["c Then
                    Dim depth As Integer = 0
                    Do
                        If sql(i) = "["c Then depth += 1 Else If sql(i) = "]"c Then depth -= 1
                        i += 1
                    Loop While i < sql.Length AndAlso depth > 0
                    tokens.Add(New Token(Kind.Bracket, sql.Substring(start, i - start)))
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                    i = sql.IndexOf("#"c, i + 1) + 1
                    tokens.Add(New Token(Kind.JetDate, sql.Substring(start + 1, i - start - 2)))
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c) : i += 1 : End While
                    tokens.Add(New Token(Kind.Word, sql.Substring(start, i - start)))
                ElseIf Char.IsDigit(c) Then
                    While i < sql.Length AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                    tokens.Add(New Token(Kind.Number, sql.Substring(start, i - start)))
                Else
                    tokens.Add(New Token(Kind.Symbol, c.ToString()))
                    i += 1
                End If
            End While
            Return tokens
        End Function

        ''' <summary>Index of the next token that is not white space, or -1.</summary>
        Private Function NextToken(ByVal tokens As List(Of Token), ByVal i As Integer) As Integer
            For j As Integer = i + 1 To tokens.Count - 1
                If tokens(j).Kind <> Kind.Space Then Return j
            Next
            Return -1
        End Function

        ''' <summary>Index of the parenthesis closing the one at index open.</summary>
        Private Function Closing(ByVal tokens As List(Of Token), ByVal open As Integer) As Integer
            Dim depth As Integer = 0
            For j As Integer = open To tokens.Count - 1
                If tokens(j).Text = "(" Then depth += 1
                If tokens(j).Text = ")" Then depth -= 1
                If depth = 0 Then Return j
            Next
            Return tokens.Count - 1
        End Function

        Private ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "AS", "ON", "WHEN", "THEN", "ELSE", "CASE", "END", "LIKE", "IS",
            "BETWEEN", "IN", "BY", "HAVING", "DISTINCT", "DISTINCTROW", "TOP", "SET", "VALUES", "JOIN", "UNION", "ORDER", "GROUP"}
        Private ReadOnly Arithmetic As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"+", "-", "*", "/", "\", "^", "Mod"}

        Private Function IsOperand(ByVal t As Token) As Boolean
            Return t.Kind = Kind.Text OrElse t.Kind = Kind.Number OrElse t.Kind = Kind.Bracket OrElse t.Kind = Kind.JetDate OrElse
                   (t.Kind = Kind.Word AndAlso Not Keywords.Contains(t.Text) AndAlso Not Arithmetic.Contains(t.Text))
        End Function

        ''' <summary>First token of the operand that ends at index i (an & binds looser than arithmetic).</summary>
        Private Function OperandStart(ByVal tokens As List(Of Token), ByVal i As Integer) As Integer
            Do
                While i > 0 AndAlso tokens(i).Kind = Kind.Space : i -= 1 : End While
                If tokens(i).Text = ")" Then
                    Dim depth As Integer = 0
                    Do
                        If tokens(i).Text = ")" Then depth += 1
                        If tokens(i).Text = "(" Then depth -= 1
                        If depth = 0 Then Exit Do
                        i -= 1
                    Loop
                    If i > 0 AndAlso tokens(i - 1).Kind = Kind.Word AndAlso Not Keywords.Contains(tokens(i - 1).Text) Then i -= 1
                ElseIf Not IsOperand(tokens(i)) Then
                    Return i + 1
                End If
                While i > 1 AndAlso tokens(i - 1).Text = "." : i -= 2 : End While          ' [Table].[Column]
                Dim p = i - 1
                While p > 0 AndAlso tokens(p).Kind = Kind.Space : p -= 1 : End While
                If p < 1 OrElse Not Arithmetic.Contains(tokens(p).Text) Then Return i
                i = p - 1
            Loop
        End Function

        ''' <summary>Last token of the operand that starts at index i.</summary>
        Private Function OperandEnd(ByVal tokens As List(Of Token), ByVal i As Integer) As Integer
            Do
                While i < tokens.Count - 1 AndAlso tokens(i).Kind = Kind.Space : i += 1 : End While
                If tokens(i).Text = "+" OrElse tokens(i).Text = "-" Then i = NextToken(tokens, i)
                If tokens(i).Text = "(" Then
                    i = Closing(tokens, i)
                ElseIf IsOperand(tokens(i)) Then
                    Dim n = NextToken(tokens, i)
                    If n > 0 AndAlso tokens(n).Text = "(" AndAlso tokens(i).Kind = Kind.Word Then i = Closing(tokens, n)
                Else
                    Return i - 1
                End If
                While i + 2 < tokens.Count AndAlso tokens(i + 1).Text = "." : i += 2 : End While
                Dim op = NextToken(tokens, i)
                If op < 0 OrElse Not Arithmetic.Contains(tokens(op).Text) Then Return i
                i = op + 1
            Loop
        End Function

        Private ReadOnly ListEnd As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"FROM", "INTO", "WHERE", "GROUP", "HAVING", "ORDER", "UNION", "PIVOT"}

        ''' <summary>
        ''' Jet lets a SELECT item use the alias of another item of the same list (before or after it), SQLite does not:
        ''' such an unqualified name becomes the other item's expression in parentheses. A comparison or logical item
        ''' gives -1 for true, as in Jet.
        ''' </summary>
        Private Function InlineAliases(ByVal tokens As List(Of Token)) As List(Of Token)
            Dim result As New List(Of Token)
            Dim i As Integer = 0
            While i < tokens.Count
                result.Add(tokens(i))
                If Not tokens(i).Is("SELECT") Then i += 1 : Continue While
                ' the list runs from after SELECT to FROM (or the end of this query) at the same depth
                Dim depth As Integer = 0, j As Integer = i + 1
                Dim items As New List(Of List(Of Token)) From {New List(Of Token)}
                While j < tokens.Count
                    Dim t = tokens(j)
                    If t.Text = "(" Then depth += 1
                    If t.Text = ")" Then depth -= 1
                    If depth < 0 OrElse (depth = 0 AndAlso t.Kind = Kind.Word AndAlso ListEnd.Contains(t.Text)) Then Exit While
                    If depth = 0 AndAlso t.Text = "," Then items.Add(New List(Of Token)) Else items(items.Count - 1).Add(t)
                    j += 1
                End While
                Dim aliases As New Dictionary(Of String, List(Of Token))(StringComparer.OrdinalIgnoreCase)
                Dim exprs As New List(Of List(Of Token))
                Dim names As New List(Of String)
                For Each item In items
                    Dim k = item.FindLastIndex(Function(x) x.Kind <> Kind.Space)
                    Dim asAt = If(k > 0, item.FindLastIndex(k - 1, Function(x) x.Kind <> Kind.Space), -1)
                    Dim name As String = Nothing
                    If asAt >= 0 AndAlso item(asAt).Is("AS") AndAlso (item(k).Kind = Kind.Word OrElse item(k).Kind = Kind.Bracket) Then
                        name = item(k).Text.Trim("["c, "]"c)
                        exprs.Add(item.Take(asAt).ToList())
                        If Not aliases.ContainsKey(name) Then aliases.Add(name, exprs(exprs.Count - 1))
                    Else
                        exprs.Add(item)
                    End If
                    names.Add(name)
                Next
                If aliases.Count = 0 Then i += 1 : Continue While
                For n As Integer = 0 To items.Count - 1
                    If n > 0 Then result.Add(New Token(Kind.Symbol, ","))
                    If names(n) Is Nothing Then
                        result.AddRange(Expand(exprs(n), aliases, New List(Of String)))
                    Else
                        result.AddRange(Expand(exprs(n), aliases, New List(Of String) From {names(n)}, True))
                        result.AddRange({New Token(Kind.Space, " "), New Token(Kind.Word, "AS"), New Token(Kind.Space, " "), New Token(Kind.Bracket, "[" & names(n) & "]")})
                    End If
                Next
                i = j
            End While
            Return result
        End Function

        ''' <summary>An item's expression with the aliases of the other items it names replaced; a logical one as -1/0.</summary>
        Private Function Expand(ByVal expr As List(Of Token), ByVal aliases As Dictionary(Of String, List(Of Token)), ByVal visiting As List(Of String), Optional ByVal asValue As Boolean = False) As List(Of Token)
            Dim result As New List(Of Token)
            For k As Integer = 0 To expr.Count - 1
                Dim t = expr(k)
                Dim name = t.Text.Trim("["c, "]"c)
                Dim p = k - 1, n = k + 1
                While p >= 0 AndAlso expr(p).Kind = Kind.Space : p -= 1 : End While
                While n < expr.Count AndAlso expr(n).Kind = Kind.Space : n += 1 : End While
                If (t.Kind = Kind.Word OrElse t.Kind = Kind.Bracket) AndAlso aliases.ContainsKey(name) AndAlso Not visiting.Contains(name, StringComparer.OrdinalIgnoreCase) AndAlso
                   (p < 0 OrElse expr(p).Text <> ".") AndAlso (n >= expr.Count OrElse (expr(n).Text <> "." AndAlso expr(n).Text <> "(")) Then
                    result.Add(New Token(Kind.Symbol, "("))
                    result.AddRange(Expand(aliases(name), aliases, visiting.Concat({name}).ToList(), True))
                    result.Add(New Token(Kind.Symbol, ")"))
                Else
                    result.Add(New Token(t.Kind, t.Text))
                End If
            Next
            If asValue AndAlso IsLogical(result) Then
                result.Insert(0, New Token(Kind.Symbol, "-"))
                result.Insert(1, New Token(Kind.Symbol, "("))
                result.Add(New Token(Kind.Symbol, ")"))
            End If
            Return result
        End Function

        ''' <summary>Whether an expression is a comparison or a logical one at its top level.</summary>
        Private Function IsLogical(ByVal expr As List(Of Token)) As Boolean
            Dim t = expr.Where(Function(x) x.Kind <> Kind.Space).ToList()
            If t.Count = 0 OrElse {"DISTINCT", "DISTINCTROW", "TOP", "ALL"}.Any(Function(w) t(0).Is(w)) Then Return False
            While t.Count > 1 AndAlso t(0).Text = "(" AndAlso Closing(t, 0) = t.Count - 1
                t = t.Skip(1).Take(t.Count - 2).ToList()
            End While
            Dim depth As Integer = 0, logical As Boolean = False
            For Each x In t
                If x.Text = "(" Then depth += 1
                If x.Text = ")" Then depth -= 1
                If depth <> 0 Then Continue For
                If x.Is("CASE") Then Return False
                If x.Text = "=" OrElse x.Text = "<" OrElse x.Text = ">" OrElse {"AND", "OR", "NOT", "IS", "LIKE", "BETWEEN", "IN"}.Any(Function(w) x.Is(w)) Then logical = True
            Next
            Return logical
        End Function

        ''' <summary>Jet's & takes Null as empty text, SQLite's || gives Null: each operand is wrapped in ifnull(x, '').</summary>
        Private Sub WrapConcatenations(ByVal tokens As List(Of Token))
            ' When every operand of a chain is Null, the wrapped form gives empty text, where
            ' Jet's & gives Null.
            Dim i As Integer = 0
            While i < tokens.Count
                If tokens(i).Text = "&" Then
                    Dim previous = i - 1
                    While previous > 0 AndAlso tokens(previous).Kind = Kind.Space : previous -= 1 : End While
                    If tokens(previous).Text <> ",'')" Then                                ' not already the right side of an &
                        Dim firstLeft = OperandStart(tokens, previous)
                        tokens.Insert(previous + 1, New Token(Kind.Symbol, ",'')"))
                        tokens.Insert(firstLeft, New Token(Kind.Symbol, "ifnull("))
                        i += 2
                    End If
                    tokens.Insert(OperandEnd(tokens, i + 1) + 1, New Token(Kind.Symbol, ",'')"))
                    tokens.Insert(i + 1, New Token(Kind.Symbol, "ifnull("))
                    i += 1
                End If
                i += 1
            End While
        End Sub

        ''' <summary>Jet SQL to SQLite SQL. connection attaches the other databases that the SQL names.</summary>
        Friend Function Rewrite(ByVal sql As String, ByVal connection As OleDbConnection) As String
            If sql.TrimStart().StartsWith("TRANSFORM", StringComparison.OrdinalIgnoreCase) Then Return Crosstab(Tokenize(sql), connection)
            Dim tokens = InlineAliases(Tokenize(sql))
            WrapConcatenations(tokens)
            Dim words = tokens.Where(Function(t) t.Kind = Kind.Word).Select(Function(t) t.Text.ToUpperInvariant()).ToList()
            Dim first As String = If(words.Count > 0, words(0), "")
            Dim isDdl As Boolean = (first = "CREATE" OrElse first = "ALTER") AndAlso words.Count > 1 AndAlso words(1) = "TABLE"
            Dim limit As String = Nothing
            Dim depth As Integer = 0

            For i As Integer = 0 To tokens.Count - 1
                Dim t = tokens(i)
                Dim n As Integer = NextToken(tokens, i)
                Select Case t.Kind
                    Case Kind.JetDate
                        t.Kind = Kind.Text
                        t.Text = "'" & DateTime.Parse(t.Text.Trim(), CultureInfo.InvariantCulture).ToString(DateFormat, CultureInfo.InvariantCulture) & "'"
                    Case Kind.Bracket
                        Dim inner As String = t.Text.Substring(1, t.Text.Length - 2)
                        If inner.TrimStart().StartsWith("SELECT", StringComparison.OrdinalIgnoreCase) AndAlso n >= 0 AndAlso tokens(n).Text = "." Then
                            t.Text = "(" & Rewrite(inner, connection) & ")"       ' Jet's derived table [SELECT ...]. AS x
                            tokens(n).Text = ""
                        ElseIf inner.StartsWith("MS Access;", StringComparison.OrdinalIgnoreCase) Then
                            Dim path = inner.Split(";"c).First(Function(p) p.StartsWith("DATABASE=", StringComparison.OrdinalIgnoreCase)).Substring(9)
                            t.Text = connection.AttachAlias(path)
                        End If
                    Case Kind.Symbol
                        If t.Text = "(" Then depth += 1
                        If t.Text = ")" Then depth -= 1
                        If t.Text = "&" Then t.Text = "||"
                        ' SQLite's division by zero yields Null, where Jet raises a
                        ' division-by-zero error.
                        If t.Text = "/" Then t.Text = "*1.0/"                   ' Jet's / divides integers too as floating point
                        ' SQLite's / truncates only when both operands are integers, while Jet's \
                        ' rounds both operands to whole numbers first, so 7.6 \ 2 gives 4 in Jet
                        ' but 3.8 here.
                        If t.Text = "\" Then t.Text = "/"
                        Dim p As Integer = i - 1
                        While p > 0 AndAlso tokens(p).Kind = Kind.Space : p -= 1 : End While
                        If t.Text = "+" AndAlso ((p >= 0 AndAlso tokens(p).Kind = Kind.Text) OrElse (n >= 0 AndAlso tokens(n).Kind = Kind.Text)) Then
                            t.Text = "||"                                      ' Jet's + next to text joins it, Null stays Null
                        End If
                        If t.Text = "@" AndAlso n = i + 1 AndAlso tokens(n).Text = "@" Then
                            t.Text = "last_insert_rowid()"
                            tokens(n).Text = ""
                            tokens(n + 1).Text = ""
                        ElseIf t.Text = "@" AndAlso n = i + 1 AndAlso tokens(n).Kind = Kind.Word Then
                            t.Text = "?"                                       ' OLE DB binds parameters by position
                            tokens(n).Text = ""
                        End If
                    Case Kind.Word
                        Dim upper As String = t.Text.ToUpperInvariant()
                        Dim afterDot As Boolean = i > 0 AndAlso tokens(i - 1).Text = "."
                        If afterDot Then Continue For
                        Select Case upper
                            Case "TRUE" : t.Text = "-1"
                            Case "FALSE" : t.Text = "0"
                            Case "MOD" : t.Text = "%"
                            ' DISTINCT drops rows that are equal only in the selected columns,
                            ' whereas Jet's DISTINCTROW drops duplicate rows of the underlying
                            ' tables, so results can differ when selected values repeat across
                            ' different source rows.
                            Case "DISTINCTROW" : t.Text = "DISTINCT"
                            Case "PROCEDURE" : If first = "CREATE" OrElse first = "DROP" Then t.Text = "VIEW"
                            Case "ISNULL"
                                ' The IS NULL test yields 1 for true, where Jet's IsNull gives -1.
                                If n >= 0 AndAlso tokens(n).Text = "(" Then
                                    t.Text = "("
                                    tokens(Closing(tokens, n)).Text = ") IS NULL)"
                                End If
                            Case "NOW", "DATE"
                                If Not isDdl AndAlso (n < 0 OrElse tokens(n).Text <> "(") Then t.Text &= "()"   ' Jet calls them without ()
                            Case "DFIRST"
                                If n >= 0 AndAlso tokens(n).Text = "(" Then                   ' DFirst('field', 'table', 'criteria' & ...)
                                    Dim close = Closing(tokens, n)
                                    Dim args As New List(Of String) From {""}
                                    For k As Integer = n + 1 To close - 1
                                        Dim a = tokens(k).Text
                                        Dim isText As Boolean = tokens(k).Kind = Kind.Text
                                        tokens(k).Text = ""
                                        tokens(k).Kind = Kind.Space                                     ' taken: the loop passes over it
                                        If a = "ifnull(" OrElse a = ",'')" OrElse a = "&" Then Continue For
                                        If a = "," AndAlso args.Count < 3 Then args.Add("") : Continue For
                                        args(args.Count - 1) &= If(isText, a.Substring(1, a.Length - 2).Replace("''", "'"), a)
                                    Next
                                    t.Text = "(" & Rewrite("SELECT " & args(0) & " FROM " & args(1) & If(args.Count > 2, " WHERE " & args(2), "") & " LIMIT 1", connection) & ")"
                                    tokens(n).Text = ""
                                    tokens(close).Text = ""
                                End If
                            Case "DELETE"
                                If n >= 0 AndAlso tokens(n).Text = "*" Then tokens(n).Text = ""
                            Case "TOP"
                                Dim count As Integer = NextToken(tokens, i)
                                ' LIMIT returns exactly n rows, whereas Jet's TOP n with ORDER BY
                                ' also returns the rows tied with the last one.
                                If depth = 0 AndAlso count >= 0 AndAlso tokens(count).Kind = Kind.Number Then
                                    limit = tokens(count).Text
                                    t.Text = ""
                                    tokens(count).Text = ""
                                End If
                            Case "INTO"
                                If depth = 0 AndAlso first = "SELECT" Then              ' SELECT ... INTO t FROM ...
                                    tokens(0).Text = "CREATE TABLE " & tokens(n).Text & " AS " & tokens(0).Text
                                    t.Text = ""
                                    tokens(n).Text = ""
                                End If
                        End Select
                        If (upper = "LEFT" OrElse upper = "RIGHT") AndAlso n = i + 1 AndAlso tokens(n).Text = "(" Then t.Text = "Jet" & upper
                        If isDdl Then RewriteType(tokens, i)
                End Select
            Next
            If isDdl Then MoveCounterPrimaryKey(tokens)
            If first = "UPDATE" Then UnqualifySetColumns(tokens)

            Dim result As New StringBuilder()
            For Each t In tokens
                result.Append(t.Text)
            Next
            If limit IsNot Nothing Then result.Append(" LIMIT ").Append(limit)
            Return result.ToString()
        End Function

        ''' <summary>
        ''' Jet's crosstab, TRANSFORM agg(x) SELECT ... FROM ... GROUP BY ... PIVOT p: the values of p come first (in
        ''' order), then the SELECT gets one column per value, named by it, that aggregates x over that value's rows.
        ''' </summary>
        Private Function Crosstab(ByVal tokens As List(Of Token), ByVal connection As OleDbConnection) As String
            Dim text = Function(a As Integer, b As Integer) String.Concat(tokens.Skip(a).Take(b - a).Select(Function(t) If(t.Kind = Kind.JetDate, "#" & t.Text & "#", t.Text)))
            Dim at = Function(word As String, from As Integer)
                         Dim depth As Integer = 0
                         For k As Integer = from To tokens.Count - 1
                             If tokens(k).Text = "(" Then depth += 1
                             If tokens(k).Text = ")" Then depth -= 1
                             If depth = 0 AndAlso tokens(k).Is(word) Then Return k
                         Next
                         Return -1
                     End Function
            Dim selectAt = at("SELECT", 0), pivotAt = at("PIVOT", 0), fromAt = at("FROM", selectAt)
            Dim groupAt = at("GROUP", fromAt)
            Dim transformAt = tokens.FindIndex(Function(t) t.Is("TRANSFORM"))
            Dim aggregateEnd = at("AS", transformAt)
            If aggregateEnd < 0 OrElse aggregateEnd > selectAt Then aggregateEnd = selectAt
            Dim open = tokens.FindIndex(transformAt, Function(t) t.Text = "(")
            Dim close = Closing(tokens, open)
            Dim pivot As String = text(pivotAt + 1, tokens.Count).Trim()
            Dim source As String = text(fromAt, If(groupAt < 0, pivotAt, groupAt))

            Dim columns As New StringBuilder()
            Using cmd As New SqliteCommand(Rewrite("SELECT DISTINCT " & pivot & " " & source & " ORDER BY 1", connection), connection.OpenSqlite())
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim value As Object = reader.GetValue(0)
                        Dim name As String = If(IsDBNull(value), "<>", Convert.ToString(value, CultureInfo.InvariantCulture))
                        Dim literal As String = If(IsDBNull(value), "Null", If(TypeOf value Is String, "'" & CStr(value).Replace("'", "''") & "'", Convert.ToString(value, CultureInfo.InvariantCulture)))
                        Dim test As String = If(IsDBNull(value), "(" & pivot & ") Is Null", "(" & pivot & ") = " & literal)
                        columns.Append(", ").Append(text(transformAt + 1, open + 1)).Append("IIf(").Append(test).Append(", ").Append(text(open + 1, close))
                        columns.Append(", Null)").Append(text(close, aggregateEnd)).Append(" AS [").Append(name.Replace("]", "")).Append("]")
                    End While
                End Using
            End Using
            Return Rewrite(text(selectAt, fromAt).TrimEnd() & columns.ToString() & " " & text(fromAt, pivotAt), connection)
        End Function

        ''' <summary>Jet's column types in CREATE and ALTER TABLE, so that values read back with Jet's .NET types.</summary>
        Private Sub RewriteType(ByVal tokens As List(Of Token), ByVal i As Integer)
            Dim t = tokens(i)
            Select Case t.Text.ToUpperInvariant()
                Case "COUNTER", "AUTOINCREMENT"
                    t.Text = "INTEGER"
                    t.Kind = Kind.JetDate                                    ' marks the counter for MoveCounterPrimaryKey
                Case "INTEGER", "LONG"
                    t.Text = "INT"
                Case "YESNO", "BIT"
                    t.Text = "YESNO NOT NULL DEFAULT 0"
                Case "SINGLE"
                    ' SQLite's REAL holds a double, so values keep more precision than Jet's
                    ' four-byte Single would.
                    t.Text = "REAL"
                Case "TEXT", "MEMO", "CHAR", "VARCHAR", "LONGTEXT"
                    Dim n = NextToken(tokens, i)
                    Dim last = If(n >= 0 AndAlso tokens(n).Text = "(", Closing(tokens, n), i)
                    ' NOCASE folds only ASCII letters, so accented letters still compare by case,
                    ' unlike Jet; and SQLite does not enforce a declared length such as TEXT(50),
                    ' which Jet rejects longer values for.
                    tokens(last).Text &= " COLLATE NOCASE"                    ' Jet compares text without case
            End Select
        End Sub

        ''' <summary>
        ''' A COUNTER is an auto-incremented key, as the schema reports it, only as INTEGER PRIMARY KEY AUTOINCREMENT:
        ''' the table's PRIMARY KEY constraint on that column moves onto it; without one the counter becomes the key.
        ''' </summary>
        Private Sub MoveCounterPrimaryKey(ByVal tokens As List(Of Token))
            Dim counter = tokens.FindIndex(Function(x) x.Kind = Kind.JetDate)
            If counter < 0 Then Return
            tokens(counter).Kind = Kind.Word
            Dim column As String = tokens(tokens.FindLastIndex(counter - 1, Function(x) x.Kind <> Kind.Space)).Text.Trim("["c, "]"c)
            Dim primary = tokens.FindIndex(Function(x) x.Is("PRIMARY"))
            If primary >= 0 Then
                Dim open = NextToken(tokens, NextToken(tokens, primary))
                If open < 0 OrElse tokens(open).Text <> "(" Then Return              ' PRIMARY KEY on a column of its own
                Dim close = Closing(tokens, open)
                Dim keyColumns = String.Concat(tokens.Skip(open + 1).Take(close - open - 1).Select(Function(x) x.Text)).Trim().Trim("["c, "]"c)
                If Not String.Equals(keyColumns, column, StringComparison.OrdinalIgnoreCase) Then Return
                Dim start = tokens.FindLastIndex(primary, Function(x) x.Is("CONSTRAINT"))
                start = tokens.FindLastIndex(If(start >= 0, start, primary), Function(x) x.Text = ",")
                For k As Integer = start To close
                    tokens(k).Text = ""
                Next
            End If
            tokens(counter).Text = "INTEGER PRIMARY KEY AUTOINCREMENT"
        End Sub

        ''' <summary>Jet takes UPDATE t SET [t].[Column] = ..., SQLite only the column's own name: the qualifier goes.</summary>
        Private Sub UnqualifySetColumns(ByVal tokens As List(Of Token))
            Dim depth As Integer = 0, inSet As Boolean = False
            For i As Integer = 0 To tokens.Count - 1
                If tokens(i).Text = "(" Then depth += 1
                If tokens(i).Text = ")" Then depth -= 1
                If depth <> 0 Then Continue For
                If tokens(i).Is("SET") Then inSet = True
                If tokens(i).Is("WHERE") Then Return
                If inSet AndAlso (tokens(i).Is("SET") OrElse tokens(i).Text = ",") Then
                    Dim column = NextToken(tokens, i)
                    If column > 0 AndAlso column + 2 < tokens.Count AndAlso tokens(column + 1).Text = "." Then
                        tokens(column).Text = ""
                        tokens(column + 1).Text = ""
                    End If
                End If
            Next
        End Sub

        ''' <summary>A parameter value as SQLite keeps it.</summary>
        Friend Function ToSqlite(ByVal value As Object, ByVal type As OleDbType) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            If TypeOf value Is String AndAlso (type = OleDbType.Date OrElse type = OleDbType.DBDate OrElse type = OleDbType.DBTimeStamp) Then value = CDate(value)
            If TypeOf value Is String AndAlso type = OleDbType.Boolean Then value = CBool(value)
            If TypeOf value Is Boolean Then Return If(CBool(value), -1L, 0L)
            If TypeOf value Is DateTime Then Return CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture)
            If TypeOf value Is Decimal Then Return CDbl(value)
            If TypeOf value Is [Enum] Then Return Convert.ToInt64(value)
            If TypeOf value Is Char Then Return value.ToString()
            Return value
        End Function

        Private registered As Boolean

        Friend Sub RegisterFunctions()
            If registered Then Return
            For Each type In GetType(JetFunction).Assembly.GetTypes().Where(Function(x) x.IsSubclassOf(GetType(JetFunction)))
                SqliteFunction.RegisterFunction(type)
            Next
            registered = True
        End Sub
    End Module

    ''' <summary>Base of the Jet functions: conversions of SQLite's values the way Jet reads them.</summary>
    Friend MustInherit Class JetFunction
        Inherits SqliteFunction

        Protected Shared Function IsNull(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function

        Protected Shared Function AsDate(ByVal value As Object) As DateTime
            If TypeOf value Is DateTime Then Return CDate(value)
            If TypeOf value Is String Then
                Dim d As DateTime
                If DateTime.TryParseExact(CStr(value), {JetSql.DateFormat, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss.FFFFFFF"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                Return DateTime.Parse(CStr(value), CultureInfo.CurrentCulture)
            End If
            Return DateTime.FromOADate(Convert.ToDouble(value, CultureInfo.InvariantCulture))
        End Function

        Protected Shared Function DateText(ByVal value As DateTime) As String
            Return value.ToString(JetSql.DateFormat, CultureInfo.InvariantCulture)
        End Function

        Protected Shared Function IsTrue(ByVal value As Object) As Boolean
            If IsNull(value) Then Return False
            If TypeOf value Is String Then Return CBool(value)
            Return Convert.ToDouble(value, CultureInfo.InvariantCulture) <> 0
        End Function

        ''' <summary>VB6/Jet date format (dd/mm/yyyy hh:nn:ss, mm after h = minutes) as a .NET format.</summary>
        Protected Shared Function DateFormatOf(ByVal jetFormat As String) As String
            Dim f As String = Text.RegularExpressions.Regex.Replace(jetFormat, "(h+)(\W*)mm", "$1$2§§")
            f = f.Replace("m", "M").Replace("n", "m").Replace("h", "H").Replace("§§", "mm")
            Return f
        End Function
    End Class

    <SqliteFunction(Name:="Now", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class JetNow
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return DateText(DateTime.Now)
        End Function
    End Class

    <SqliteFunction(Name:="Date", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class JetDate
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return DateText(DateTime.Today)
        End Function
    End Class

    <SqliteFunction(Name:="DateValue", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetDateValue
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(DateText(AsDate(args(0)).Date)))
        End Function
    End Class

    <SqliteFunction(Name:="CDate", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCDate
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(DateText(AsDate(args(0)))))
        End Function
    End Class

    <SqliteFunction(Name:="Year", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetYear
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(AsDate(args(0)).Year))
        End Function
    End Class

    <SqliteFunction(Name:="Month", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetMonth
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(AsDate(args(0)).Month))
        End Function
    End Class

    <SqliteFunction(Name:="Day", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetDay
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(AsDate(args(0)).Day))
        End Function
    End Class

    ''' <summary>
    ''' Only the three-argument form is registered; Jet's DateDiff also accepts optional
    ''' first-day-of-week and first-week-of-year arguments, which this registration does not accept.
    ''' </summary>
    <SqliteFunction(Name:="DateDiff", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class JetDateDiff
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsNull(args(1)) OrElse IsNull(args(2)) Then Return DBNull.Value
            Return DateAndTime.DateDiff(CStr(args(0)), AsDate(args(1)), AsDate(args(2)))
        End Function
    End Class

    ''' <summary>
    ''' Only the two-argument form is registered, while Jet's Format also takes the value alone or
    ''' with first-day-of-week and first-week-of-year arguments.
    ''' </summary>
    <SqliteFunction(Name:="Format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetFormat
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsNull(args(0)) Then Return DBNull.Value
            Dim format As String = CStr(args(1))
            If format.IndexOfAny("dmyhns".ToCharArray()) >= 0 Then Return AsDate(args(0)).ToString(DateFormatOf(format), CultureInfo.CurrentCulture)
            Return Convert.ToDouble(args(0), CultureInfo.InvariantCulture).ToString(format, CultureInfo.CurrentCulture)
        End Function
    End Class

    <SqliteFunction(Name:="CBool", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCBool
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(If(IsTrue(args(0)), -1L, 0L)))
        End Function
    End Class

    <SqliteFunction(Name:="CInt", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCInt
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            ' The result is a 64-bit whole number, so values outside Jet's CInt range of -32,768
            ' to 32,767, or CLng's 32-bit range (CLng reuses this body), come back here instead of
            ' overflowing as in Jet.
            Return If(IsNull(args(0)), DBNull.Value, CObj(CLng(Convert.ToDouble(args(0), CultureInfo.InvariantCulture))))
        End Function
    End Class

    <SqliteFunction(Name:="CLng", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCLng
        Inherits JetCInt
    End Class

    <SqliteFunction(Name:="CStr", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCStr
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(Convert.ToString(args(0), CultureInfo.CurrentCulture)))
        End Function
    End Class

    <SqliteFunction(Name:="Nz", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class JetNz
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(Not IsNull(args(0)), args(0), If(args.Length > 1, args(1), ""))
        End Function
    End Class

    <SqliteFunction(Name:="Switch", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class JetSwitch
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            For i As Integer = 0 To args.Length - 2 Step 2
                If IsTrue(args(i)) Then Return args(i + 1)
            Next
            Return DBNull.Value
        End Function
    End Class

    <SqliteFunction(Name:="InStr", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class JetInStr
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args.Any(Function(a) IsNull(a)) Then Return DBNull.Value
            If args.Length = 2 Then Return Strings.InStr(CStr(args(0)), CStr(args(1)), CompareMethod.Text)
            Return Strings.InStr(CInt(args(0)), CStr(args(1)), CStr(args(2)), CompareMethod.Text)
        End Function
    End Class

    <SqliteFunction(Name:="JetLeft", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLeft
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(Strings.Left(CStr(args(0)), CInt(args(1)))))
        End Function
    End Class

    <SqliteFunction(Name:="JetRight", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetRight
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(Strings.Right(CStr(args(0)), CInt(args(1)))))
        End Function
    End Class

    <SqliteFunction(Name:="Mid", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class JetMid
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsNull(args(0)) Then Return DBNull.Value
            Return If(args.Length > 2, Strings.Mid(CStr(args(0)), CInt(args(1)), CInt(args(2))), Strings.Mid(CStr(args(0)), CInt(args(1))))
        End Function
    End Class

    <SqliteFunction(Name:="Len", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetLen
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(CStr(args(0)).Length))
        End Function
    End Class

    <SqliteFunction(Name:="UCase", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetUCase
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(IsNull(args(0)), DBNull.Value, CObj(CStr(args(0)).ToUpper()))
        End Function
    End Class

    <SqliteFunction(Name:="Chr", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetChr
        Inherits JetFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            ' ChrW takes the code as a Unicode code point, whereas Jet's Chr maps codes 128 to 255
            ' through the system's ANSI code page, so those characters can differ.
            Return Strings.ChrW(CInt(args(0))).ToString()
        End Function
    End Class
End Namespace
