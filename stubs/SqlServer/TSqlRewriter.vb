' Stand-in for Microsoft SQL Server: turns the T-SQL that LINQ to SQL and the module write into MariaDB SQL,
' statement by statement, without changing what a statement means. Whatever MariaDB has no counterpart for
' fails with a NotSupportedException before any statement of the command runs.
Imports System.Text

Namespace SqlServer

    Friend NotInheritable Class TSqlRewriter

        Friend NotInheritable Class Result
            Public Text As String
            ' The parameter that EXEC @RETURN_VALUE = ... assigns.
            Public ReturnValue As String
            ' Parameters used as LIKE patterns, with the ESCAPE character (Nothing when none).
            Public ReadOnly LikePatterns As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        End Class

        Private Enum Kind
            Space
            Word
            Name
            Literal
            Number
            Variable
            SystemVariable
            Symbol
        End Enum

        Private NotInheritable Class Tok
            Public Kind As Kind
            Public Value As String
            Public Sub New(kind As Kind, value As String)
                Me.Kind = kind
                Me.Value = value
            End Sub
            Public Function IsWord(ParamArray words As String()) As Boolean
                If Kind <> Kind.Word Then Return False
                For Each w In words
                    If String.Equals(Value, w, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
                Return False
            End Function
            Public Function IsSymbol(s As String) As Boolean
                Return Kind = Kind.Symbol AndAlso Value = s
            End Function
        End Class

        ' What the rewriting needs to know of the database and the command.
        Friend Interface ISchema
            ' A stored procedure's parameter names in declaration order.
            Function ProcedureParameters(name As String) As List(Of String)
            ' "S" for a text column, "I" for an integer one, "?" otherwise.
            Function ColumnType(table As String, column As String) As Char
            Function ParameterType(name As String) As Char
        End Interface

        Private ReadOnly mToks As List(Of Tok)
        Private ReadOnly mResult As Result
        Private ReadOnly mSchema As ISchema
        Private mAliases As Dictionary(Of String, String)
        Private mCastType As Char

        Private Sub New(toks As List(Of Tok), result As Result, schema As ISchema)
            mToks = toks
            mResult = result
            mSchema = schema
        End Sub

        Public Shared Function Rewrite(sql As String, schema As ISchema) As Result
            Dim result As New Result
            Dim texts As New List(Of String)
            For Each toks In Split(Tokenize(If(sql, "")))
                texts.Add(New TSqlRewriter(toks, result, schema).Statement())
            Next
            result.Text = String.Join(";" & vbLf, texts)
            Return result
        End Function

#Region "Tokens and statements"

        Private Shared Function Tokenize(sql As String) As List(Of Tok)
            Dim toks As New List(Of Tok)
            Dim n = sql.Length
            Dim i = 0
            Dim addSpace = Sub()
                               If toks.Count > 0 AndAlso toks(toks.Count - 1).Kind <> Kind.Space Then toks.Add(New Tok(Kind.Space, " "))
                           End Sub
            While i < n
                Dim c = sql(i)
                Dim nx As Char = If(i + 1 < n, sql(i + 1), ControlChars.NullChar)
                If Char.IsWhiteSpace(c) Then
                    addSpace()
                    i += 1
                ElseIf c = "-"c AndAlso nx = "-"c Then
                    While i < n AndAlso sql(i) <> ControlChars.Lf
                        i += 1
                    End While
                    addSpace()
                ElseIf c = "/"c AndAlso nx = "*"c Then
                    Dim e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                    i = If(e < 0, n, e + 2)
                    addSpace()
                ElseIf c = "["c OrElse c = """"c Then
                    Dim close = If(c = "["c, "]"c, """"c)
                    Dim sb As New StringBuilder
                    i += 1
                    Do
                        If i >= n Then Throw Unsupported("an unclosed quoted name in: " & Snippet(sql))
                        If sql(i) = close Then
                            If i + 1 < n AndAlso sql(i + 1) = close Then
                                sb.Append(close)
                                i += 2
                                Continue Do
                            End If
                            i += 1
                            Exit Do
                        End If
                        sb.Append(sql(i))
                        i += 1
                    Loop
                    toks.Add(New Tok(Kind.Name, sb.ToString))
                ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                    ' N'...' is a Unicode literal in T-SQL; MariaDB's literals already are (utf8mb4).
                    If c <> "'"c Then i += 1
                    Dim start = i
                    i += 1
                    Do
                        If i >= n Then Throw Unsupported("an unclosed string literal in: " & Snippet(sql))
                        If sql(i) = "'"c Then
                            If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                                i += 2
                                Continue Do
                            End If
                            i += 1
                            Exit Do
                        End If
                        i += 1
                    Loop
                    toks.Add(New Tok(Kind.Literal, sql.Substring(start, i - start)))
                ElseIf c = "@"c Then
                    Dim start = i
                    i += If(nx = "@"c, 2, 1)
                    While i < n AndAlso IsNameChar(sql(i))
                        i += 1
                    End While
                    toks.Add(New Tok(If(nx = "@"c, Kind.SystemVariable, Kind.Variable), sql.Substring(start, i - start)))
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                    Dim start = i
                    While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c)
                        i += 1
                    End While
                    If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) Then
                        i += 1
                        If i < n AndAlso (sql(i) = "+"c OrElse sql(i) = "-"c) Then i += 1
                        While i < n AndAlso Char.IsDigit(sql(i))
                            i += 1
                        End While
                    End If
                    toks.Add(New Tok(Kind.Number, sql.Substring(start, i - start)))
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                    Dim start = i
                    While i < n AndAlso IsNameChar(sql(i))
                        i += 1
                    End While
                    toks.Add(New Tok(Kind.Word, sql.Substring(start, i - start)))
                Else
                    Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                    If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" Then
                        toks.Add(New Tok(Kind.Symbol, two))
                        i += 2
                    ElseIf two = "!<" OrElse two = "!>" Then
                        toks.Add(New Tok(Kind.Symbol, If(two = "!<", ">=", "<=")))
                        i += 2
                    Else
                        toks.Add(New Tok(Kind.Symbol, c.ToString))
                        i += 1
                    End If
                End If
            End While
            Return toks
        End Function

        Private Shared Function IsNameChar(c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c OrElse c = "@"c
        End Function

        ' T-SQL separates statements with ";" or just by starting the next one.
        Private Shared Function Split(toks As List(Of Tok)) As List(Of List(Of Tok))
            Dim statements As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            Dim depth = 0
            Dim flush = Sub()
                            While cur.Count > 0 AndAlso cur(cur.Count - 1).Kind = Kind.Space
                                cur.RemoveAt(cur.Count - 1)
                            End While
                            If cur.Count > 0 Then statements.Add(cur)
                            cur = New List(Of Tok)
                        End Sub
            For Each t In toks
                If t.IsSymbol("(") Then depth += 1
                If t.IsSymbol(")") Then depth -= 1
                If depth = 0 AndAlso t.IsSymbol(";") Then
                    flush()
                    Continue For
                End If
                If cur.Count = 0 AndAlso t.Kind = Kind.Space Then Continue For
                If depth = 0 AndAlso cur.Count > 0 AndAlso StartsStatement(t, cur) Then flush()
                cur.Add(t)
            Next
            flush()
            Return statements
        End Function

        Private Shared Function StartsStatement(t As Tok, cur As List(Of Tok)) As Boolean
            If t.Kind <> Kind.Word Then Return False
            Dim first = cur(0)
            Select Case t.Value.ToUpperInvariant
                Case "INSERT", "DELETE", "UPDATE", "EXEC", "EXECUTE", "USE", "GRANT", "REVOKE", "DECLARE", "IF", "BEGIN",
                     "CREATE", "DROP", "ALTER", "TRUNCATE", "MERGE", "PRINT", "RETURN", "WHILE"
                    Return True
                Case "SET"
                    Return Not first.IsWord("UPDATE")
                Case "SELECT"
                    Dim depth = 0
                    Dim prev As Tok = Nothing
                    Dim hasValuesOrSelect = False
                    For Each c In cur
                        If c.IsSymbol("(") Then depth += 1
                        If c.IsSymbol(")") Then depth -= 1
                        If depth = 0 AndAlso c.IsWord("VALUES", "SELECT") Then hasValuesOrSelect = True
                        If c.Kind <> Kind.Space Then prev = c
                    Next
                    If prev.IsWord("UNION", "ALL", "EXCEPT", "INTERSECT") Then Return False
                    Return Not (first.IsWord("INSERT") AndAlso Not hasValuesOrSelect)
            End Select
            Return False
        End Function

        Private Function NextSig(i As Integer) As Integer
            i += 1
            While i < mToks.Count AndAlso mToks(i).Kind = Kind.Space
                i += 1
            End While
            Return i
        End Function

        Private Function TokAt(i As Integer) As Tok
            Return If(i < mToks.Count, mToks(i), New Tok(Kind.Space, ""))
        End Function

        Private Function Matching(open As Integer) As Integer
            Dim depth = 0
            For i = open To mToks.Count - 1
                If mToks(i).IsSymbol("(") Then depth += 1
                If mToks(i).IsSymbol(")") Then
                    depth -= 1
                    If depth = 0 Then Return i
                End If
            Next
            Throw Unsupported("an unbalanced parenthesis in: " & Raw(0, mToks.Count))
        End Function

        ' The comma-separated arguments between open and close, as (start, end) ranges.
        Private Function Args(open As Integer, close As Integer) As List(Of Integer())
            Dim list As New List(Of Integer())
            Dim depth = 0
            Dim start = open + 1
            For i = open + 1 To close - 1
                If mToks(i).IsSymbol("(") Then depth += 1
                If mToks(i).IsSymbol(")") Then depth -= 1
                If depth = 0 AndAlso mToks(i).IsSymbol(",") Then
                    list.Add({start, i})
                    start = i + 1
                End If
            Next
            If close > start OrElse list.Count > 0 Then list.Add({start, close})
            Return list
        End Function

#End Region

#Region "Statements"

        Private Function Statement() As String
            Dim first = mToks(0)
            If first.IsWord("SELECT", "INSERT", "UPDATE", "USE") Then Return Expr(0, mToks.Count)
            If first.IsWord("DELETE") Then
                ' T-SQL may leave out FROM: DELETE dbo.t WHERE ...
                Dim k = NextSig(0)
                If TokAt(k).IsWord("FROM") OrElse HasWordAtTop(k, "FROM") Then Return Expr(0, mToks.Count)
                Return "DELETE FROM " & Expr(k, mToks.Count)
            End If
            If first.IsWord("EXEC", "EXECUTE") Then Return Exec()
            ' Any other statement, among them DECLARE, SET, IF or a query opened by WITH, throws
            ' here, where SQL Server would run it.
            Throw Unsupported("the statement '" & Raw(0, mToks.Count) & "'")
        End Function

        Private Function HasWordAtTop(from As Integer, word As String) As Boolean
            Dim depth = 0
            For i = from To mToks.Count - 1
                If mToks(i).IsSymbol("(") Then depth += 1
                If mToks(i).IsSymbol(")") Then depth -= 1
                If depth = 0 AndAlso mToks(i).IsWord(word) Then Return True
            Next
            Return False
        End Function

        ' EXEC [@RETURN_VALUE =] [dbo].[proc] [@name =] value, ... -> CALL proc(value, ...) in declaration order.
        Private Function Exec() As String
            Dim k = NextSig(0)
            If TokAt(k).Kind = Kind.Variable AndAlso TokAt(NextSig(k)).IsSymbol("=") Then
                mResult.ReturnValue = mToks(k).Value
                k = NextSig(NextSig(k))
            End If
            Dim name As String = Nothing
            ' Only the last part of a dotted name is kept, so EXEC otherdb.dbo.p calls p in the
            ' current database, where SQL Server would call the one in otherdb.
            While k < mToks.Count AndAlso (mToks(k).Kind = Kind.Word OrElse mToks(k).Kind = Kind.Name)
                name = mToks(k).Value
                If Not TokAt(k + 1).IsSymbol(".") Then Exit While
                k += 2
            End While
            If name Is Nothing Then Throw Unsupported("EXEC without a procedure name: " & Raw(0, mToks.Count))
            k += 1
            Dim named As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim positional As New List(Of String)
            For Each a In If(k < mToks.Count, Args(k - 1, mToks.Count), New List(Of Integer()))
                Dim s = a(0)
                While s < a(1) AndAlso mToks(s).Kind = Kind.Space
                    s += 1
                End While
                Dim e = a(1)
                While e > s AndAlso mToks(e - 1).Kind = Kind.Space
                    e -= 1
                End While
                If e > s AndAlso mToks(e - 1).IsWord("OUTPUT", "OUT") Then
                    Throw Unsupported("an OUTPUT argument of EXEC " & name & " (MariaDB's CALL takes no parameter by reference here)")
                End If
                If mToks(s).Kind = Kind.Variable AndAlso TokAt(NextSig(s)).IsSymbol("=") Then
                    named(mToks(s).Value.TrimStart("@"c)) = Expr(NextSig(NextSig(s)), e).Trim
                ElseIf named.Count > 0 Then
                    Throw Unsupported("a positional argument after a named one in EXEC " & name)
                Else
                    positional.Add(Expr(s, e).Trim)
                End If
            Next
            If named.Count > 0 Then
                Dim declared = mSchema.ProcedureParameters(name)
                For Each p In declared
                    Dim value As String = Nothing
                    If Not named.TryGetValue(p.TrimStart("@"c), value) Then
                        Throw Unsupported("EXEC " & name & " without a value for @" & p & " (MariaDB procedures have no parameter defaults)")
                    End If
                    positional.Add(value)
                    named.Remove(p.TrimStart("@"c))
                Next
                If named.Count > 0 Then
                    ' SQL Server reports an unknown parameter name as a SqlException; here it is
                    ' an InvalidOperationException.
                    Throw New InvalidOperationException("SqlServer stand-in: procedure " & name & " has no parameter @" & named.Keys.First & ".")
                End If
            End If
            Return "CALL " & QuoteName(name) & "(" & String.Join(", ", positional) & ")"
        End Function

#End Region

#Region "Expressions"

        ' A piece of rewritten SQL with what is known of its type: "S" text, "I" integer, "+" or "/" an operator,
        ' "o" another operator, " " a space, "?" unknown; a column's type is looked up only when it matters.
        Private NotInheritable Class Piece
            Public Text As String
            Public Type As Char
            Public Table As String
            Public Column As String
            Public Sub New(text As String, type As Char)
                Me.Text = text
                Me.Type = type
            End Sub
        End Class

        Private Function Expr(a As Integer, b As Integer) As String
            Return Expr(a, b, Nothing)
        End Function

        ' The tokens from a to b (exclusive) in MariaDB SQL; a parenthesised part is rewritten on its own,
        ' so that TOP (n) becomes the LIMIT of its own SELECT. type: the type of the whole, when one piece.
        Private Function Expr(a As Integer, b As Integer, ByRef type As Char) As String
            Dim ps As New List(Of Piece)
            Dim add = Sub(text As String, t As Char) ps.Add(New Piece(text, t))
            Dim limit As String = Nothing
            Dim selects = 0
            Dim i = a
            While i < b
                Dim t = mToks(i)
                Select Case t.Kind
                    Case Kind.Space
                        add(" ", " "c)
                    Case Kind.Name, Kind.Word
                        ' Only the schema name dbo is dropped; any other qualifier passes through,
                        ' and MariaDB reads x.t as table t of database x, not of schema x.
                        If String.Equals(t.Value, "dbo", StringComparison.OrdinalIgnoreCase) AndAlso TokAt(i + 1).IsSymbol(".") Then
                            i += 2
                            Continue While
                        End If
                        If t.Kind = Kind.Name Then
                            ' [alias].[column], [column] or [table]
                            Dim qualifier As String = Nothing
                            Dim name = t.Value
                            Dim text = QuoteName(t.Value)
                            While TokAt(i + 1).IsSymbol(".") AndAlso (TokAt(i + 2).Kind = Kind.Name OrElse TokAt(i + 2).Kind = Kind.Word)
                                qualifier = name
                                name = mToks(i + 2).Value
                                text &= "." & If(mToks(i + 2).Kind = Kind.Name, QuoteName(name), name)
                                i += 2
                            End While
                            ps.Add(New Piece(text, "?"c) With {.Table = TableOf(qualifier), .Column = name})
                        ElseIf TokAt(NextSig(i)).IsSymbol("(") AndAlso (IsFunction(t.Value) OrElse TextFunctions.Contains(t.Value) OrElse t.IsWord("COUNT")) Then
                            Dim open = NextSig(i)
                            Dim close = Matching(open)
                            Dim u = t.Value.ToUpperInvariant
                            If IsFunction(u) Then
                                mCastType = "?"c
                                add(FunctionCall(u, Args(open, close)), If(IntFunctions.Contains(u), "I"c, If(u = "CONVERT" OrElse u = "CAST", mCastType, If(u = "STUFF" OrElse u = "REPLICATE", "S"c, "?"c))))
                            Else
                                ' These functions go out unchanged, so SUBSTRING with a start of 0
                                ' or less differs: SUBSTRING('abc', 0, 2) gives '' in MariaDB but
                                ' 'a' in SQL Server.
                                add(t.Value & "(" & Expr(open + 1, close) & ")", If(u = "COUNT", "I"c, "S"c))
                            End If
                            i = close + 1
                            Continue While
                        ElseIf t.IsWord("SELECT") Then
                            selects += 1
                            add(t.Value, "?"c)
                            Dim k = NextSig(i)
                            If TokAt(k).IsWord("DISTINCT", "ALL") Then
                                add(" " & mToks(k).Value, "?"c)
                                i = k
                                k = NextSig(k)
                            End If
                            If TokAt(k).IsWord("TOP") Then
                                If limit IsNot Nothing Then Throw Unsupported("TOP in more than one SELECT of a UNION")
                                i = Top(k, limit)
                            End If
                        ElseIf t.IsWord("DEFAULT") AndAlso TokAt(NextSig(i)).IsWord("VALUES") Then
                            add("() VALUES ()", "?"c)
                            i = NextSig(i)
                        ElseIf t.IsWord("LIKE") Then
                            Dim sb As New StringBuilder(t.Value & " ")
                            i = Pattern(NextSig(i), b, sb)
                            add(sb.ToString, "o"c)
                            Continue While
                        ElseIf t.IsWord("APPLY", "OUTPUT", "COLLATE", "PIVOT", "UNPIVOT", "MERGE", "OFFSET") Then
                            Throw Unsupported(t.Value.ToUpperInvariant & " in '" & Raw(a, b) & "'")
                        Else
                            ' An unbracketed name carries no table or column, so its type stays
                            ' "?": a + b of two such text columns stays +, which MariaDB adds as
                            ' numbers, while SQL Server joins the texts.
                            add(t.Value, "?"c)
                        End If
                    Case Kind.SystemVariable
                        Select Case t.Value.ToUpperInvariant
                            Case "@@IDENTITY"
                                add("LAST_INSERT_ID()", "I"c)
                            Case "@@ROWCOUNT"
                                ' After a SELECT, ROW_COUNT() gives -1, where @@ROWCOUNT gives the
                                ' number of rows the SELECT returned.
                                add("ROW_COUNT()", "I"c)
                            Case "@@DATEFIRST"
                                ' SQL Server's default (us_english): weeks start on Sunday, as DAYOFWEEK counts them.
                                add("7", "I"c)
                            Case Else
                                Throw Unsupported(t.Value)
                        End Select
                    Case Kind.Symbol
                        If t.Value = "(" Then
                            Dim close = Matching(i)
                            Dim inner As Char = "?"c
                            add("(" & Expr(i + 1, close, inner) & ")", inner)
                            i = close + 1
                            Continue While
                        End If
                        add(t.Value, If(t.Value = "+" OrElse t.Value = "/", t.Value(0), If("-*%".Contains(t.Value), "o"c, "?"c)))
                    Case Kind.Literal
                        add(t.Value, "S"c)
                    Case Kind.Number
                        ' Any whole number counts as an integer, including one past int's range
                        ' such as 3000000000, which SQL Server types as decimal; so 3000000000 / 7
                        ' becomes DIV here and loses the fraction that SQL Server keeps.
                        add(t.Value, If(t.Value.IndexOfAny({"."c, "e"c, "E"c}) < 0, "I"c, "?"c))
                    Case Kind.Variable
                        add(t.Value, mSchema.ParameterType(t.Value))
                    Case Else
                        add(t.Value, "?"c)
                End Select
                i += 1
            End While
            Operators(ps)
            Dim solid = ps.Where(Function(p) p.Type <> " "c).ToList
            type = If(solid.Count = 1, PieceType(solid(0)), "?"c)
            Dim result = String.Concat(ps.Select(Function(p) p.Text))
            If limit IsNot Nothing Then
                If selects > 1 Then Throw Unsupported("TOP in a SELECT that a UNION follows")
                result &= " LIMIT " & limit
            End If
            Return result
        End Function

        ' T-SQL's + joins texts when one side is text, and / divides integers without a fraction.
        Private Sub Operators(ps As List(Of Piece))
            Dim solid = ps.Where(Function(p) p.Type <> " "c).ToList
            Dim k = 1
            While k < solid.Count - 1
                Dim op = solid(k).Type
                Dim before = If(k >= 2, solid(k - 2).Type, " "c)
                If op = "+"c AndAlso before <> "o"c AndAlso before <> "/"c Then
                    Dim e = k + 1
                    While e + 2 < solid.Count AndAlso solid(e + 1).Type = "+"c
                        e += 2
                    End While
                    Dim after = If(e + 1 < solid.Count, solid(e + 1).Type, " "c)
                    Dim operands = Enumerable.Range(0, (e - k + 1) \ 2 + 1).Select(Function(n) solid(k - 1 + 2 * n)).ToList
                    ' Any text operand turns the whole run into CONCAT, so '1' + 2 gives '12',
                    ' whereas SQL Server converts the text to int and gives 3.
                    If after <> "o"c AndAlso after <> "/"c AndAlso operands.Any(Function(p) PieceType(p) = "S"c) Then
                        Dim joined As New Piece("CONCAT(" & String.Join(", ", operands.Select(Function(p) p.Text)) & ")", "S"c)
                        Dim first = ps.IndexOf(solid(k - 1))
                        ps.RemoveRange(first, ps.IndexOf(solid(e)) - first + 1)
                        ps.Insert(first, joined)
                        solid.RemoveRange(k - 1, e - k + 2)
                        solid.Insert(k - 1, joined)
                        Continue While
                    End If
                    k = e + 2
                    Continue While
                End If
                ' No DIV when a -, * or % stands two pieces back, so 10 - 7 / 2 keeps / and
                ' MariaDB gives 6.5000, where SQL Server divides 7 by 2 as integers and gives 7.
                If op = "/"c AndAlso before <> "o"c AndAlso before <> "/"c AndAlso PieceType(solid(k - 1)) = "I"c AndAlso PieceType(solid(k + 1)) = "I"c Then
                    solid(k).Text = "DIV"
                End If
                k += 1
            End While
        End Sub

        Private Function PieceType(p As Piece) As Char
            If p.Type = "?"c AndAlso p.Table IsNot Nothing Then
                p.Type = mSchema.ColumnType(p.Table, p.Column)
                p.Table = Nothing
            End If
            Return p.Type
        End Function

        ' The table that an alias (or, without one, the statement's only table) stands for.
        Private Function TableOf(qualifier As String) As String
            If mAliases Is Nothing Then
                mAliases = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For k = 0 To mToks.Count - 1
                    If Not mToks(k).IsWord("FROM", "JOIN", "UPDATE", "INTO") Then Continue For
                    Dim j = NextSig(k)
                    If TokAt(j).Value.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso TokAt(j + 1).IsSymbol(".") Then j += 2
                    Dim tt = TokAt(j)
                    If tt.Kind <> Kind.Name AndAlso tt.Kind <> Kind.Word Then Continue For
                    mAliases(tt.Value) = tt.Value
                    If mAliases.ContainsKey("") Then mAliases("") = Nothing Else mAliases("") = tt.Value
                    Dim n = NextSig(j)
                    If TokAt(n).IsWord("AS") Then n = NextSig(n)
                    If TokAt(n).Kind = Kind.Name Then mAliases(TokAt(n).Value) = tt.Value
                Next
            End If
            Dim table As String = Nothing
            mAliases.TryGetValue(If(qualifier, ""), table)
            Return table
        End Function

        ' TOP (n) or TOP n, n a number or a parameter; gives the index of the last token of the clause.
        Private Function Top(k As Integer, ByRef limit As String) As Integer
            Dim v = NextSig(k)
            Dim last = v
            If TokAt(v).IsSymbol("(") Then
                last = Matching(v)
                v = NextSig(v)
                If NextSig(v) <> last Then Throw Unsupported("TOP with an expression: " & Raw(k, last + 1))
            End If
            If TokAt(v).Kind <> Kind.Number AndAlso TokAt(v).Kind <> Kind.Variable Then Throw Unsupported("TOP " & TokAt(v).Value)
            If TokAt(NextSig(last)).IsWord("PERCENT", "WITH") Then Throw Unsupported("TOP ... " & TokAt(NextSig(last)).Value.ToUpperInvariant)
            limit = mToks(v).Value
            Return last
        End Function

        ' The pattern after LIKE (a parameter, a literal or an expression) and its ESCAPE clause.
        Private Function Pattern(k As Integer, b As Integer, sb As StringBuilder) As Integer
            Dim t = TokAt(k)
            Dim escape As String = Nothing
            Dim e = NextSig(k)
            If TokAt(e).IsWord("ESCAPE") AndAlso TokAt(NextSig(e)).Kind = Kind.Literal Then escape = Unquote(TokAt(NextSig(e)).Value)
            If escape IsNot Nothing AndAlso escape.Length <> 1 Then Throw Unsupported("ESCAPE '" & escape & "'")
            Select Case t.Kind
                Case Kind.Variable
                    mResult.LikePatterns(t.Value) = escape
                    sb.Append(t.Value)
                Case Kind.Literal
                    sb.Append("'").Append(LikePattern(Unquote(t.Value), escape).Replace("'", "''")).Append("'")
                Case Else
                    ' A pattern that is neither a parameter nor a literal, such as a column, goes
                    ' out as written, so brackets in its value are plain characters to MariaDB,
                    ' where SQL Server reads them as a character class.
                    Return k
            End Select
            Return k + 1
        End Function

        ' A T-SQL LIKE pattern for MariaDB: the one-character classes with which T-SQL escapes (e.g. [%]) become
        ' escaped characters; other character classes ([a-z], [^0-9]) MariaDB's LIKE does not have.
        Friend Shared Function LikePattern(value As String, escape As String) As String
            If value.IndexOf("["c) < 0 Then Return value
            Dim sb As New StringBuilder
            Dim i = 0
            While i < value.Length
                Dim c = value(i)
                If escape IsNot Nothing AndAlso c = escape(0) AndAlso i + 1 < value.Length Then
                    sb.Append(c).Append(value(i + 1))
                    i += 2
                    Continue While
                End If
                If c = "["c Then
                    If i + 2 < value.Length AndAlso value(i + 2) = "]"c AndAlso value(i + 1) <> "^"c Then
                        Dim x = value(i + 1)
                        If x = "%"c OrElse x = "_"c OrElse (escape IsNot Nothing AndAlso x = escape(0)) Then
                            If escape Is Nothing Then Throw Unsupported("the LIKE pattern '" & value & "' (a wildcard in [] needs an ESCAPE character in MariaDB)")
                            sb.Append(escape)
                        End If
                        sb.Append(x)
                        i += 3
                        Continue While
                    End If
                    Throw Unsupported("the character class in the LIKE pattern '" & value & "' (MariaDB's LIKE has only % and _)")
                End If
                sb.Append(c)
                i += 1
            End While
            Return sb.ToString
        End Function

        Private Shared ReadOnly Functions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SCOPE_IDENTITY", "CONVERT", "CAST", "DATEPART", "DATEADD", "DATEDIFF", "LEN", "DATALENGTH", "CHARINDEX",
            "GETDATE", "GETUTCDATE", "SYSDATETIME", "SYSUTCDATETIME", "NEWID", "ISNULL", "SQUARE", "ATN2", "REPLICATE",
            "COUNT_BIG", "LOG", "ROUND", "STUFF", "PATINDEX", "DATENAME", "FORMAT", "CHECKSUM", "DIFFERENCE", "SOUNDEX", "EOMONTH"}

        Private Shared ReadOnly IntFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SCOPE_IDENTITY", "LEN", "DATALENGTH", "CHARINDEX", "DATEPART", "DATEDIFF", "COUNT_BIG"}

        ' Functions that MariaDB has as they are and that give text.
        Private Shared ReadOnly TextFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "REPLACE", "SUBSTRING", "LTRIM", "RTRIM", "UPPER", "LOWER", "LEFT", "RIGHT", "REVERSE", "SPACE"}

        Private Shared Function IsFunction(name As String) As Boolean
            Return Functions.Contains(name)
        End Function

        Private Function FunctionCall(name As String, a As List(Of Integer())) As String
            Dim arg = Function(n As Integer) Expr(a(n)(0), a(n)(1)).Trim
            Dim count = a.Count
            Select Case name
                Case "SCOPE_IDENTITY"
                    Return "LAST_INSERT_ID()"
                Case "GETDATE"
                    Return "NOW(3)"
                Case "GETUTCDATE"
                    Return "UTC_TIMESTAMP(3)"
                Case "SYSDATETIME"
                    Return "NOW(6)"
                Case "SYSUTCDATETIME"
                    Return "UTC_TIMESTAMP(6)"
                Case "NEWID"
                    Return "UUID()"
                Case "LEN"
                    ' LEN leaves out trailing spaces.
                    Return "CHAR_LENGTH(RTRIM(" & arg(0) & "))"
                Case "DATALENGTH"
                    ' LINQ to SQL's strings are nvarchar: two bytes a character.
                    Dim type As Char = "?"c
                    Dim x = Expr(a(0)(0), a(0)(1), type).Trim
                    Return If(type = "S"c, "(CHAR_LENGTH(" & x & ") * 2)", "OCTET_LENGTH(" & x & ")")
                Case "CHARINDEX"
                    Return "LOCATE(" & String.Join(", ", a.Select(Function(x, n) arg(n))) & ")"
                Case "ISNULL"
                    ' IFNULL's result is not cut to the first argument's type, whereas ISNULL
                    ' returns the replacement in that type, so ISNULL of a varchar(2) column
                    ' holding NULL and 'abcdef' gives 'ab'.
                    Return "IFNULL(" & arg(0) & ", " & arg(1) & ")"
                Case "SQUARE"
                    Return "POW(" & arg(0) & ", 2)"
                Case "ATN2"
                    Return "ATAN2(" & arg(0) & ", " & arg(1) & ")"
                Case "REPLICATE"
                    ' A negative count gives an empty string in MariaDB's REPEAT, where REPLICATE
                    ' gives NULL.
                    Return "REPEAT(" & arg(0) & ", " & arg(1) & ")"
                Case "COUNT_BIG"
                    Return "COUNT(" & Expr(a(0)(0), a(0)(1)).Trim & ")"
                Case "STUFF"
                    ' A start past the end of the text gives the text unchanged in MariaDB's
                    ' INSERT, where STUFF gives NULL.
                    Return "INSERT(" & arg(0) & ", " & arg(1) & ", " & arg(2) & ", " & arg(3) & ")"
                Case "LOG"
                    ' T-SQL: LOG(x [, base]); MariaDB: LOG([base,] x).
                    Return If(count = 2, "LOG(" & arg(1) & ", " & arg(0) & ")", "LOG(" & arg(0) & ")")
                Case "ROUND"
                    If count < 3 Then Return "ROUND(" & arg(0) & ", " & arg(1) & ")"
                    Dim f = arg(2)
                    If f = "0" Then Return "ROUND(" & arg(0) & ", " & arg(1) & ")"
                    If Not IsNumeric(f) Then Throw Unsupported("ROUND with a function argument " & f)
                    Return "TRUNCATE(" & arg(0) & ", " & arg(1) & ")"
                Case "CONVERT"
                    If count > 2 Then Throw Unsupported("CONVERT with a style: CONVERT(" & Raw(a(0)(0), a(2)(1)) & ")")
                    Return CastTo(arg(1), a(0)(0), a(0)(1))
                Case "CAST"
                    Dim asAt = -1
                    Dim depth = 0
                    For k = a(0)(0) To a(0)(1) - 1
                        If mToks(k).IsSymbol("(") Then depth += 1
                        If mToks(k).IsSymbol(")") Then depth -= 1
                        If depth = 0 AndAlso mToks(k).IsWord("AS") Then asAt = k
                    Next
                    If asAt < 0 Then Throw Unsupported("CAST without AS")
                    Return CastTo(Expr(a(0)(0), asAt).Trim, asAt + 1, a(0)(1))
                Case "DATEPART"
                    Return DatePart(Unit(a(0)), arg(1))
                Case "DATEADD"
                    Return DateAdd(Unit(a(0)), arg(1), arg(2))
                Case "DATEDIFF"
                    Return DateDiff(Unit(a(0)), arg(1), arg(2))
                ' PATINDEX, DATENAME, FORMAT, CHECKSUM, DIFFERENCE, SOUNDEX and EOMONTH are listed
                ' in Functions but have no case above, so each ends here, though SQL Server runs
                ' them.
                Case Else
                    Throw Unsupported(name & "()")
            End Select
        End Function

        Private Function Unit(range As Integer()) As String
            Dim t = mToks(range(0))
            If t.Kind = Kind.Space Then t = mToks(NextSig(range(0)))
            Select Case t.Value.ToLowerInvariant
                Case "year", "yy", "yyyy" : Return "YEAR"
                Case "quarter", "qq", "q" : Return "QUARTER"
                Case "month", "mm", "m" : Return "MONTH"
                Case "dayofyear", "dy", "y" : Return "DAYOFYEAR"
                Case "day", "dd", "d" : Return "DAY"
                Case "week", "wk", "ww" : Return "WEEK"
                Case "weekday", "dw", "w" : Return "WEEKDAY"
                Case "hour", "hh" : Return "HOUR"
                Case "minute", "mi", "n" : Return "MINUTE"
                Case "second", "ss", "s" : Return "SECOND"
                Case "millisecond", "ms" : Return "MILLISECOND"
                Case "microsecond", "mcs" : Return "MICROSECOND"
            End Select
            Throw Unsupported("the date part " & t.Value)
        End Function

        Private Shared Function DatePart(unit As String, x As String) As String
            Select Case unit
                Case "YEAR", "QUARTER", "MONTH", "DAYOFYEAR", "HOUR", "MINUTE", "SECOND", "MICROSECOND"
                    Return unit & "(" & x & ")"
                Case "DAY"
                    Return "DAYOFMONTH(" & x & ")"
                Case "WEEKDAY"
                    ' Sunday = 1, as in SQL Server with its default DATEFIRST 7.
                    Return "DAYOFWEEK(" & x & ")"
                Case "MILLISECOND"
                    Return "(MICROSECOND(" & x & ") DIV 1000)"
            End Select
            ' WEEK, which Unit returns, has no case here, so DATEPART(week, ...) throws, though
            ' SQL Server answers it.
            Throw Unsupported("DATEPART(" & unit & ", ...)")
        End Function

        ' DATEADD takes the integer part of the number.
        Private Shared Function DateAdd(unit As String, n As String, x As String) As String
            Dim count = "TRUNCATE(" & n & ", 0)"
            Select Case unit
                Case "YEAR", "QUARTER", "MONTH", "WEEK", "DAY", "HOUR", "MINUTE", "SECOND", "MICROSECOND"
                    Return "DATE_ADD(" & x & ", INTERVAL " & count & " " & unit & ")"
                Case "DAYOFYEAR", "WEEKDAY"
                    Return "DATE_ADD(" & x & ", INTERVAL " & count & " DAY)"
                Case "MILLISECOND"
                    Return "DATE_ADD(" & x & ", INTERVAL (" & count & " * 1000) MICROSECOND)"
            End Select
            Throw Unsupported("DATEADD(" & unit & ", ...)")
        End Function

        ' DATEDIFF counts the boundaries of the unit crossed between a and b.
        Private Shared Function DateDiff(unit As String, a As String, b As String) As String
            Select Case unit
                Case "YEAR"
                    Return "(YEAR(" & b & ") - YEAR(" & a & "))"
                Case "QUARTER"
                    Return "((YEAR(" & b & ") * 4 + QUARTER(" & b & ")) - (YEAR(" & a & ") * 4 + QUARTER(" & a & ")))"
                Case "MONTH"
                    Return "((YEAR(" & b & ") * 12 + MONTH(" & b & ")) - (YEAR(" & a & ") * 12 + MONTH(" & a & ")))"
                Case "DAY", "DAYOFYEAR"
                    Return "DATEDIFF(" & b & ", " & a & ")"
                Case "WEEK"
                    ' Weeks start on Sunday.
                    Return "(((TO_DAYS(" & b & ") - DAYOFWEEK(" & b & ")) - (TO_DAYS(" & a & ") - DAYOFWEEK(" & a & "))) DIV 7)"
                Case "HOUR"
                    Return "TIMESTAMPDIFF(HOUR, DATE_FORMAT(" & a & ", '%Y-%m-%d %H:00:00'), DATE_FORMAT(" & b & ", '%Y-%m-%d %H:00:00'))"
                Case "MINUTE"
                    Return "TIMESTAMPDIFF(MINUTE, DATE_FORMAT(" & a & ", '%Y-%m-%d %H:%i:00'), DATE_FORMAT(" & b & ", '%Y-%m-%d %H:%i:00'))"
                Case "SECOND"
                    Return "TIMESTAMPDIFF(SECOND, DATE_FORMAT(" & a & ", '%Y-%m-%d %H:%i:%s'), DATE_FORMAT(" & b & ", '%Y-%m-%d %H:%i:%s'))"
                Case "MILLISECOND"
                    ' Unlike the other units, this truncates the elapsed time instead of counting
                    ' boundaries: from 00:00:00.0009 to 00:00:00.0011 it gives 0, where SQL Server
                    ' counts one millisecond boundary.
                    Return "(TIMESTAMPDIFF(MICROSECOND, " & a & ", " & b & ") DIV 1000)"
                Case "MICROSECOND"
                    Return "TIMESTAMPDIFF(MICROSECOND, " & a & ", " & b & ")"
            End Select
            Throw Unsupported("DATEDIFF(" & unit & ", ...)")
        End Function

        ' CONVERT(type, x) / CAST(x AS type) with a T-SQL type written in the tokens from s to e.
        Private Function CastTo(x As String, s As Integer, e As Integer) As String
            Dim words As New List(Of String)
            For k = s To e - 1
                Dim t = mToks(k)
                If t.Kind = Kind.Word OrElse t.Kind = Kind.Name OrElse t.Kind = Kind.Number Then words.Add(t.Value.ToUpperInvariant)
            Next
            If words.Count = 0 Then Throw Unsupported("CONVERT without a type")
            Dim size = If(words.Count > 1, words(1), Nothing)
            Select Case words(0)
                Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT"
                    mCastType = "I"c
                Case "NVARCHAR", "VARCHAR", "NCHAR", "CHAR", "NTEXT", "TEXT", "SYSNAME", "XML"
                    mCastType = "S"c
                Case Else
                    mCastType = "?"c
            End Select
            Select Case words(0)
                Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT"
                    ' T-SQL cuts the fraction off; MariaDB's CAST would round it.
                    If x.Equals("LAST_INSERT_ID()", StringComparison.OrdinalIgnoreCase) Then Return x
                    Return "CAST(TRUNCATE(" & x & ", 0) AS SIGNED)"
                Case "BIT"
                    ' A text such as 'true' becomes 0, since MariaDB reads it as the number 0,
                    ' while SQL Server's CONVERT(bit, 'true') gives 1.
                    Return "((" & x & ") <> 0)"
                Case "NVARCHAR", "VARCHAR", "NCHAR", "CHAR"
                    ' Without a length CONVERT keeps 30 characters.
                    If size = "MAX" Then Return "CAST(" & x & " AS CHAR)"
                    ' The result is cut to the length but not padded with spaces, whereas SQL
                    ' Server pads CHAR and NCHAR.
                    Return "CAST(" & x & " AS CHAR(" & If(size, "30") & "))"
                Case "NTEXT", "TEXT", "SYSNAME", "XML"
                    Return "CAST(" & x & " AS CHAR)"
                Case "DATETIME", "SMALLDATETIME"
                    ' SMALLDATETIME keeps seconds and milliseconds here, where SQL Server rounds
                    ' it to the minute.
                    Return "CAST(" & x & " AS DATETIME(3))"
                Case "DATETIME2"
                    Return "CAST(" & x & " AS DATETIME(6))"
                Case "DATE"
                    Return "CAST(" & x & " AS DATE)"
                Case "TIME"
                    Return "CAST(" & x & " AS TIME(6))"
                Case "FLOAT"
                    Return "CAST(" & x & " AS DOUBLE)"
                Case "REAL"
                    Return "CAST(" & x & " AS FLOAT)"
                Case "DECIMAL", "NUMERIC"
                    Return "CAST(" & x & " AS DECIMAL(" & If(size, "18") & ", " & If(words.Count > 2, words(2), "0") & "))"
                Case "MONEY"
                    Return "CAST(" & x & " AS DECIMAL(19, 4))"
                Case "SMALLMONEY"
                    Return "CAST(" & x & " AS DECIMAL(10, 4))"
                Case "UNIQUEIDENTIFIER"
                    Return "CAST(" & x & " AS CHAR(36))"
                Case "VARBINARY", "BINARY", "IMAGE"
                    ' Without a length nothing is cut, where SQL Server's CAST and CONVERT to
                    ' binary or varbinary keep 30 bytes.
                    If size Is Nothing OrElse size = "MAX" Then Return "CAST(" & x & " AS BINARY)"
                    Return "CAST(" & x & " AS BINARY(" & size & "))"
            End Select
            Throw Unsupported("CONVERT to " & String.Join(" ", words))
        End Function

#End Region

        Private Shared Function QuoteName(name As String) As String
            Return "`" & name.Replace("`", "``") & "`"
        End Function

        Private Shared Function Unquote(literal As String) As String
            Return literal.Substring(1, literal.Length - 2).Replace("''", "'")
        End Function

        Private Function Raw(a As Integer, b As Integer) As String
            Dim sb As New StringBuilder
            For k = a To Math.Min(b, mToks.Count) - 1
                Dim t = mToks(k)
                sb.Append(If(t.Kind = Kind.Name, "[" & t.Value & "]", t.Value))
            Next
            Return Snippet(sb.ToString)
        End Function

        Private Shared Function Snippet(s As String) As String
            s = s.Trim
            Return If(s.Length > 120, s.Substring(0, 120) & "...", s)
        End Function

        Private Shared Function Unsupported(what As String) As NotSupportedException
            Return New NotSupportedException("SqlServer stand-in: MariaDB has no counterpart for " & what & ".")
        End Function

    End Class

End Namespace
