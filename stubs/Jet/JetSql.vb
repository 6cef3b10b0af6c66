' Stands in for the Jet 4.0 SQL engine: turns the Jet SQL that BrabeLor sends into SQLite SQL.
Imports System.Text

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Rewrites one Jet statement for SQLite. Only the Jet forms the program sends are known here:
    ''' the functions IIf, IsNull, Val, CStr, Format, Year, Month, Date, DateAdd, DateDiff, DatePart,
    ''' MID and LEFT, the &amp; operator (NULL as ''), TOP n, [Table.Field], UPDATE … INNER JOIN …
    ''' SET, Jet column types in CREATE/ALTER TABLE, and a base table's name before a view's column.
    ''' </summary>
    Friend Module JetSql

        Friend Enum TokenKind
            Word
            Bracket
            Literal
            Number
            Parameter
            Symbol
        End Enum

        Friend Class Token
            Public ReadOnly Kind As TokenKind
            Public ReadOnly Text As String

            Public Sub New(kind As TokenKind, text As String)
                Me.Kind = kind
                Me.Text = text
            End Sub

            Public Function IsWord(word As String) As Boolean
                Return Kind = TokenKind.Word AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
            End Function

            Public Function IsSymbol(symbol As String) As Boolean
                Return Kind = TokenKind.Symbol AndAlso Text = symbol
            End Function

            Public ReadOnly Property IsName As Boolean
                Get
                    Return Kind = TokenKind.Word OrElse Kind = TokenKind.Bracket
                End Get
            End Property
        End Class

        ''' <summary>Splits a statement into tokens; a bracket token keeps only the name inside.</summary>
        Friend Function Tokenize(sql As String) As List(Of Token)
            Dim tokens As New List(Of Token)()
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf c = "'"c Then
                    ' An unclosed quote makes the rest of the statement one literal token here,
                    ' while Jet stops with a syntax error.
                    Dim j As Integer = i + 1
                    While j < sql.Length
                        If sql(j) = "'"c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    tokens.Add(New Token(TokenKind.Literal, sql.Substring(i, Math.Min(j + 1, sql.Length) - i)))
                    i = j + 1
                ElseIf c = "["c Then
                    Dim name As New StringBuilder()
                    Dim j As Integer = i + 1
                    While j < sql.Length
                        If sql(j) = "]"c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = "]"c Then
                                name.Append("]"c)
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        name.Append(sql(j))
                        j += 1
                    End While
                    tokens.Add(New Token(TokenKind.Bracket, name.ToString()))
                    i = j + 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j As Integer = i
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "$"c)
                        j += 1
                    End While
                    tokens.Add(New Token(TokenKind.Word, sql.Substring(i, j - i)))
                    i = j
                ElseIf Char.IsDigit(c) Then
                    Dim j As Integer = i
                    While j < sql.Length AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                        j += 1
                    End While
                    tokens.Add(New Token(TokenKind.Number, sql.Substring(i, j - i)))
                    i = j
                ElseIf c = "?"c Then
                    tokens.Add(New Token(TokenKind.Parameter, "?"))
                    i += 1
                ElseIf i + 1 < sql.Length AndAlso {"<>", "<=", ">="}.Contains(sql.Substring(i, 2)) Then
                    tokens.Add(New Token(TokenKind.Symbol, sql.Substring(i, 2)))
                    i += 2
                Else
                    ' Jet writes date literals between # marks (#1/31/2020#), but here # is a
                    ' plain symbol and the date's digits and slashes become separate tokens that
                    ' pass on unchanged.
                    tokens.Add(New Token(TokenKind.Symbol, c.ToString()))
                    i += 1
                End If
            End While
            Return tokens
        End Function

        ''' <summary>
        ''' Returns the SQLite text of a Jet statement and the number of its ? markers.
        ''' isView tells whether a name is a saved query (a view).
        ''' </summary>
        Friend Function Translate(sql As String, isView As Func(Of String, Boolean), ByRef parameterCount As Integer) As String
            Dim tokens As List(Of Token) = Tokenize(sql)
            If tokens.Count > 0 AndAlso tokens(tokens.Count - 1).IsSymbol(";") Then tokens.RemoveAt(tokens.Count - 1)
            parameterCount = tokens.Where(Function(t) t.Kind = TokenKind.Parameter).Count()
            If tokens.Count < 2 Then Return Render(tokens, 0, tokens.Count)

            If tokens(0).IsWord("CREATE") AndAlso tokens(1).IsWord("TABLE") Then Return TranslateColumns(tokens)
            If tokens(0).IsWord("ALTER") AndAlso tokens.Count > 3 AndAlso tokens(3).IsWord("ADD") Then Return TranslateColumns(tokens)
            If tokens(0).IsWord("CREATE") AndAlso tokens(1).IsWord("VIEW") Then
                Dim asIndex As Integer = tokens.FindIndex(Function(t) t.IsWord("AS"))
                Return Render(tokens, 0, asIndex + 1) & " " & TranslateQuery(tokens.GetRange(asIndex + 1, tokens.Count - asIndex - 1), isView)
            End If
            If tokens(0).IsWord("UPDATE") AndAlso tokens.Count > 3 AndAlso tokens(2).IsWord("INNER") AndAlso tokens(3).IsWord("JOIN") Then
                Return TranslateUpdateJoin(tokens)
            End If
            Return TranslateQuery(tokens, isView)
        End Function

        ''' <summary>
        ''' TOP n keeps the first n rows and, as Jet does, every row tied with the last of them in the
        ''' ORDER BY (RANK over the same order; the reader hides the JetTopRank column); without an
        ''' ORDER BY it is LIMIT n. A query over a single view may name the view's base tables
        ''' before a column (ORDER BY Rents.date_rent over PINIQR); Jet finds the column, so the
        ''' table name is dropped.
        ''' </summary>
        Private Function TranslateQuery(tokens As List(Of Token), isView As Func(Of String, Boolean)) As String
            tokens = New List(Of Token)(tokens)
            Dim limit As String = Nothing
            ' TOP n PERCENT is not recognised: the limit is taken as a row count and the word
            ' PERCENT stays in the select list, while Jet returns that share of the rows.
            For i As Integer = 1 To tokens.Count - 2
                If tokens(i).IsWord("TOP") AndAlso tokens(i + 1).Kind = TokenKind.Number AndAlso
                   (tokens(i - 1).IsWord("SELECT") OrElse tokens(i - 1).IsWord("DISTINCT")) Then
                    limit = tokens(i + 1).Text
                    tokens.RemoveRange(i, 2)
                    Exit For
                End If
            Next

            Dim fromIndex As Integer = tokens.FindIndex(Function(t) t.IsWord("FROM"))
            If fromIndex >= 0 AndAlso fromIndex + 1 < tokens.Count AndAlso tokens(fromIndex + 1).IsName Then
                Dim source As Token = tokens(fromIndex + 1)
                Dim following As Token = If(fromIndex + 2 < tokens.Count, tokens(fromIndex + 2), Nothing)
                Dim joined As Boolean = following IsNot Nothing AndAlso
                    (following.IsSymbol(",") OrElse following.IsWord("INNER") OrElse following.IsWord("LEFT") OrElse following.IsWord("RIGHT") OrElse following.IsWord("JOIN"))
                If Not joined AndAlso isView IsNot Nothing AndAlso isView(source.Text) Then
                    Dim i As Integer = 0
                    While i + 2 < tokens.Count
                        If tokens(i).IsName AndAlso tokens(i + 1).IsSymbol(".") AndAlso tokens(i + 2).IsName AndAlso
                           Not String.Equals(tokens(i).Text, source.Text, StringComparison.OrdinalIgnoreCase) Then
                            tokens.RemoveRange(i, 2)
                        End If
                        i += 1
                    End While
                End If
            End If

            If limit Is Nothing Then Return Expression(tokens, 0, tokens.Count)
            Dim orderIndex As Integer = LastIndexAtDepthZero(tokens, "ORDER")
            If orderIndex < 0 Then Return Expression(tokens, 0, tokens.Count) & " LIMIT " & limit
            Dim listEnd As Integer = tokens.FindIndex(Function(t) t.IsWord("FROM"))
            Dim ranked As New List(Of Token)(tokens.GetRange(0, listEnd))
            ranked.AddRange(Tokenize(", RANK() OVER ("))
            ranked.AddRange(tokens.GetRange(orderIndex, tokens.Count - orderIndex))
            ranked.AddRange(Tokenize(") AS " & TopRankColumn))
            ranked.AddRange(tokens.GetRange(listEnd, orderIndex - listEnd))
            Return "SELECT * FROM (" & Expression(ranked, 0, ranked.Count) & ") WHERE " & TopRankColumn & " <= " & limit & " ORDER BY " & TopRankColumn
        End Function

        Friend Const TopRankColumn As String = "JetTopRank"

        Private Function LastIndexAtDepthZero(tokens As List(Of Token), word As String) As Integer
            Dim depth As Integer = 0
            Dim found As Integer = -1
            For i As Integer = 0 To tokens.Count - 1
                If tokens(i).IsSymbol("(") Then depth += 1
                If tokens(i).IsSymbol(")") Then depth -= 1
                If depth = 0 AndAlso tokens(i).IsWord(word) Then found = i
            Next
            Return found
        End Function

        ''' <summary>
        ''' UPDATE t INNER JOIN m ON cond SET t.c = m.x becomes UPDATE t SET c = m.x FROM m WHERE cond.
        ''' </summary>
        Private Function TranslateUpdateJoin(tokens As List(Of Token)) As String
            Dim onIndex As Integer = tokens.FindIndex(Function(t) t.IsWord("ON"))
            Dim setIndex As Integer = tokens.FindIndex(Function(t) t.IsWord("SET"))
            Dim whereIndex As Integer = tokens.FindIndex(setIndex, Function(t) t.IsWord("WHERE"))
            Dim assignEnd As Integer = If(whereIndex < 0, tokens.Count, whereIndex)

            Dim assignments As New List(Of Token)()
            Dim i As Integer = setIndex + 1
            While i < assignEnd
                Dim startsAssignment As Boolean = i = setIndex + 1 OrElse tokens(i - 1).IsSymbol(",")
                If startsAssignment AndAlso i + 2 < assignEnd AndAlso tokens(i).IsName AndAlso tokens(i + 1).IsSymbol(".") Then
                    i += 2
                End If
                assignments.Add(tokens(i))
                i += 1
            End While

            Dim text As String = "UPDATE " & Render(tokens, 1, 2) & " SET " & Expression(assignments, 0, assignments.Count) &
                " FROM " & Render(tokens, 4, onIndex) & " WHERE " & Expression(tokens, onIndex + 1, setIndex)
            If whereIndex >= 0 Then text &= " AND (" & Expression(tokens, whereIndex + 1, tokens.Count) & ")"
            Return text
        End Function

        ''' <summary>Jet column types in CREATE TABLE and ALTER TABLE … ADD [COLUMN].</summary>
        Private Function TranslateColumns(tokens As List(Of Token)) As String
            Dim parts As New List(Of String)()
            Dim depth As Integer = 0
            Dim expectColumn As Boolean = False
            Dim i As Integer = 0
            While i < tokens.Count
                Dim token As Token = tokens(i)
                If expectColumn AndAlso token.IsName AndAlso Not token.IsWord("COLUMN") AndAlso Not token.IsWord("CONSTRAINT") AndAlso
                   Not token.IsWord("PRIMARY") AndAlso i + 1 < tokens.Count AndAlso tokens(i + 1).Kind = TokenKind.Word Then
                    parts.Add(RenderName(token))
                    Dim jetType As String = tokens(i + 1).Text.ToUpperInvariant()
                    i += 2
                    ' A size such as TEXT(50) or VARCHAR(50) is skipped with its parentheses, so
                    ' no length is kept and longer text is stored in full, while Jet refuses text
                    ' longer than the field.
                    If i < tokens.Count AndAlso tokens(i).IsSymbol("(") Then
                        While i < tokens.Count AndAlso Not tokens(i).IsSymbol(")")
                            i += 1
                        End While
                        i += 1
                    End If
                    Select Case jetType
                        Case "TEXT", "VARCHAR", "CHAR", "MEMO", "LONGTEXT"
                            parts.Add("TEXT COLLATE NOCASE")
                        Case "LONG", "INT", "INTEGER", "SHORT", "SMALLINT", "BYTE"
                            parts.Add("INTEGER")
                        ' In Jet a COUNTER column is a primary key only when declared one; here it
                        ' always becomes INTEGER PRIMARY KEY AUTOINCREMENT, and everything after
                        ' the type up to the next comma or closing parenthesis, such as a
                        ' constraint, is skipped.
                        Case "COUNTER", "AUTOINCREMENT"
                            parts.Add("INTEGER PRIMARY KEY AUTOINCREMENT")
                            While i < tokens.Count AndAlso Not tokens(i).IsSymbol(",") AndAlso Not tokens(i).IsSymbol(")")
                                i += 1
                            End While
                        Case "YESNO", "BIT"
                            parts.Add("YESNO NOT NULL DEFAULT 0")
                        Case "OLEOBJECT", "LONGBINARY"
                            parts.Add("BLOB")
                        Case "DOUBLE", "SINGLE", "FLOAT", "REAL"
                            parts.Add("REAL")
                        Case "CURRENCY", "MONEY"
                            parts.Add("CURRENCY")
                        Case Else
                            parts.Add(jetType)
                    End Select
                    expectColumn = False
                    Continue While
                End If

                If token.IsSymbol("(") Then
                    depth += 1
                    If depth = 1 Then expectColumn = True
                ElseIf token.IsSymbol(")") Then
                    depth -= 1
                ElseIf token.IsSymbol(",") AndAlso depth = 1 Then
                    expectColumn = True
                ElseIf token.IsWord("COLUMN") OrElse token.IsWord("ADD") Then
                    expectColumn = True
                End If
                parts.Add(RenderName(token))
                i += 1
            End While
            Return String.Join(" ", parts)
        End Function

        ''' <summary>
        ''' Translates tokens [first, last). Each operand (a name, a dotted name, a literal, a call
        ''' or a parenthesised group) becomes one piece, so that &amp; can wrap its neighbours.
        ''' </summary>
        Private Function Expression(tokens As List(Of Token), first As Integer, last As Integer) As String
            Dim pieces As New List(Of String)()
            Dim i As Integer = first
            While i < last
                Dim token As Token = tokens(i)
                If token.Kind = TokenKind.Word AndAlso i + 1 < last AndAlso tokens(i + 1).IsSymbol("(") Then
                    Dim closing As Integer = MatchingParen(tokens, i + 1, last)
                    Dim arguments As New List(Of String)()
                    Dim argumentStart As Integer = i + 2
                    Dim depth As Integer = 0
                    For j As Integer = i + 2 To closing
                        If j = closing OrElse (depth = 0 AndAlso tokens(j).IsSymbol(",")) Then
                            If j > argumentStart OrElse arguments.Count > 0 Then arguments.Add(Expression(tokens, argumentStart, j))
                            argumentStart = j + 1
                        ElseIf tokens(j).IsSymbol("(") Then
                            depth += 1
                        ElseIf tokens(j).IsSymbol(")") Then
                            depth -= 1
                        End If
                    Next
                    pieces.Add(CallFunction(token.Text, arguments))
                    i = closing + 1
                ElseIf token.IsSymbol("(") Then
                    Dim closing As Integer = MatchingParen(tokens, i, last)
                    pieces.Add("(" & Expression(tokens, i + 1, closing) & ")")
                    i = closing + 1
                ElseIf token.IsName AndAlso i + 2 < last AndAlso tokens(i + 1).IsSymbol(".") Then
                    Dim name As String = RenderName(token)
                    While i + 2 < last AndAlso tokens(i + 1).IsSymbol(".")
                        name &= "." & If(tokens(i + 2).IsSymbol("*"), "*", RenderName(tokens(i + 2)))
                        i += 2
                    End While
                    pieces.Add(name)
                    i += 1
                Else
                    pieces.Add(If(token.Kind = TokenKind.Literal OrElse token.Kind = TokenKind.Symbol OrElse token.Kind = TokenKind.Parameter, token.Text, RenderName(token)))
                    i += 1
                End If
            End While

            ' a & b joins text and takes NULL as ''; in SQLite & is a bitwise AND.
            For k As Integer = 0 To pieces.Count - 1
                If pieces(k) = "&" AndAlso k > 0 AndAlso k + 1 < pieces.Count Then
                    If Not pieces(k - 1).StartsWith("COALESCE(") Then pieces(k - 1) = "COALESCE(" & pieces(k - 1) & ", '')"
                    pieces(k) = "||"
                    pieces(k + 1) = "COALESCE(" & pieces(k + 1) & ", '')"
                End If
            Next
            Return String.Join(" ", pieces)
        End Function

        Private Function MatchingParen(tokens As List(Of Token), opening As Integer, last As Integer) As Integer
            Dim depth As Integer = 0
            For j As Integer = opening To last - 1
                If tokens(j).IsSymbol("(") Then depth += 1
                If tokens(j).IsSymbol(")") Then
                    depth -= 1
                    If depth = 0 Then Return j
                End If
            Next
            Throw New InvalidOperationException("Syntax error (missing operator) in query expression.")
        End Function

        ''' <summary>The Jet functions the program calls, with Jet's meaning.</summary>
        Private Function CallFunction(name As String, arguments As List(Of String)) As String
            Dim a = Function(index As Integer) If(index < arguments.Count, arguments(index), "NULL")
            Select Case name.ToUpperInvariant()
                Case "IIF"
                    Return "(CASE WHEN " & a(0) & " THEN " & a(1) & " ELSE " & a(2) & " END)"
                Case "ISNULL"
                    Return "(" & a(0) & " IS NULL)"
                Case "VAL"
                    ' Jet's Val strips blanks, tabs and line feeds before reading the number, so
                    ' Val('1 2') is 12, while this CAST stops at the blank and gives 1.0.
                    Return "CAST(" & a(0) & " AS REAL)"
                Case "CSTR"
                    Return "CAST(" & a(0) & " AS TEXT)"
                Case "YEAR"
                    Return "CAST(strftime('%Y', " & a(0) & ") AS INTEGER)"
                Case "MONTH"
                    Return "CAST(strftime('%m', " & a(0) & ") AS INTEGER)"
                Case "DATE"
                    ' Jet's Date() is today's local date at midnight, stored as dates are.
                    Return "datetime('now', 'localtime', 'start of day')"
                Case "DATEADD"
                    Return "datetime(" & a(2) & ", CAST(" & a(1) & " AS INTEGER) || ' " & IntervalUnit(a(0)) & "')"
                Case "DATEDIFF"
                    IntervalUnit(a(0))
                    Return "CAST(julianday(date(" & a(2) & ")) - julianday(date(" & a(1) & ")) AS INTEGER)"
                Case "FORMAT"
                    Select Case a(1).Trim("'"c).ToLowerInvariant()
                        Case "dd/mm/yyyy"
                            Return "strftime('%d/%m/%Y', " & a(0) & ")"
                        Case "yyyy-mm"
                            Return "strftime('%Y-%m', " & a(0) & ")"
                        Case "ww"
                            ' Week of the year, Sunday first, week 1 holding 1 January, not padded.
                            Return "CAST((CAST(strftime('%j', " & a(0) & ") AS INTEGER) - 1 + CAST(strftime('%w', " & a(0) & ", 'start of year') AS INTEGER)) / 7 + 1 AS TEXT)"
                    End Select
                    ' Jet's Format accepts any format string; here every pattern but the three
                    ' above throws NotSupportedException.
                    Throw New NotSupportedException("Format " & a(1))
                Case "DATEPART"
                    ' Only the week of the year is asked for: Format's 'ww' as a number.
                    Return "CAST(" & CallFunction("FORMAT", New List(Of String) From {a(1), a(0)}) & " AS INTEGER)"
                Case "TRIM"
                    ' Jet compares text without regard to case, trimmed or not.
                    Return "(trim(" & a(0) & ") COLLATE NOCASE)"
                Case "MID"
                    Return "substr(" & String.Join(", ", arguments) & ")"
                Case "LEFT"
                    Return "substr(" & a(0) & ", 1, " & a(1) & ")"
                ' Any other name passes through as written with its translated arguments, so a Jet
                ' function that SQLite lacks, such as Nz or UCase, fails in SQLite while Jet runs
                ' it.
                Case Else
                    Return name & "(" & String.Join(", ", arguments) & ")"
            End Select
        End Function

        Private Function IntervalUnit(interval As String) As String
            ' Only the day interval 'd' is accepted, for both DateAdd and DateDiff; Jet also takes
            ' intervals such as 'm', 'yyyy', 'ww', 'h' and 'n', which throw NotSupportedException
            ' here.
            If interval.Trim("'"c).ToLowerInvariant() <> "d" Then Throw New NotSupportedException("Interval " & interval)
            Return "days"
        End Function

        ''' <summary>[Table.Field] is Table.Field to Jet; any other bracketed name stays bracketed.</summary>
        Private Function RenderName(token As Token) As String
            If token.Kind <> TokenKind.Bracket Then Return token.Text
            Dim parts As String() = token.Text.Split("."c)
            If parts.Length = 2 AndAlso parts.All(Function(p) p.Length > 0 AndAlso Not p.Contains(" ")) Then
                Return "[" & parts(0) & "].[" & parts(1) & "]"
            End If
            Return "[" & token.Text & "]"
        End Function

        Private Function Render(tokens As List(Of Token), first As Integer, last As Integer) As String
            Return String.Join(" ", tokens.Skip(first).Take(last - first).Select(Function(t) If(t.IsName, RenderName(t), t.Text)))
        End Function

    End Module

End Namespace
