' Builds a precomputed, normalized index over a book DataTable and ranks its rows against
' free-text queries, returning hits as a new table with the source's columns. BuildIndex
' normalizes each of the seven searched columns once, stripping diacritics and quote marks,
' lowercasing and folding Hebrew final letters, so Search only compares strings. Search first runs
' a strict pass in which every query token must hit some column. Only if that finds nothing does
' it rerun with edit-distance tolerance, then sorts by score and title. The cancellation token is
' polled every 100 rows, and a cancelled call returns Nothing instead of a partial table.
Imports System.Globalization
Imports System.Text
Imports System.Threading

Public Class HebrewSmartSearchService
    ''' <summary>
    ''' The position of each entry matters: BuildIndex stores IndexedBookRow.Fields in this order
    ''' and ScoreRow pairs them by index, so an index built before a change here would be scored
    ''' against the wrong columns. Weight is the base score for a token found in that column, and
    ''' only isbn gets the punctuation-free identifier tiers.
    ''' </summary>
    Private Shared ReadOnly SearchFields As SearchField() = {
        New SearchField("book_name", 70),
        New SearchField("actor", 55),
        New SearchField("publisher", 40),
        New SearchField("category", 35),
        New SearchField("stype", 30),
        New SearchField("date_published", 25),
        New SearchField("isbn", 90, True)
    }

    Private Class SearchField
        Public ReadOnly ColumnName As String
        Public ReadOnly Weight As Integer
        Public ReadOnly IsIdentifier As Boolean

        Public Sub New(columnName As String, weight As Integer, Optional isIdentifier As Boolean = False)
            Me.ColumnName = columnName
            Me.Weight = weight
            Me.IsIdentifier = isIdentifier
        End Sub
    End Class

    ''' <summary>
    ''' Per-column precomputed forms of one row; Identifier stays empty for columns not flagged as
    ''' identifiers.
    ''' </summary>
    Friend Class IndexedField
        Public ReadOnly NormalizedText As String
        Public ReadOnly Words As String()
        Public ReadOnly Identifier As String

        Public Sub New(normalizedText As String, words As String(), identifier As String)
            Me.NormalizedText = normalizedText
            Me.Words = words
            Me.Identifier = identifier
        End Sub
    End Class

    ''' <summary>
    ''' Values is a copy of the row's ItemArray taken at index time, so results show the data as it
    ''' was when BuildIndex ran; BookName is kept raw for the tie-break sort.
    ''' </summary>
    Friend Class IndexedBookRow
        Public ReadOnly Values As Object()
        Public ReadOnly Fields As IndexedField()
        Public ReadOnly NormalizedTitle As String
        Public ReadOnly NormalizedAuthor As String
        Public ReadOnly IsbnIdentifier As String
        Public ReadOnly BookName As String

        Public Sub New(values As Object(), fields As IndexedField(), normalizedTitle As String, normalizedAuthor As String, isbnIdentifier As String, bookName As String)
            Me.Values = values
            Me.Fields = fields
            Me.NormalizedTitle = normalizedTitle
            Me.NormalizedAuthor = normalizedAuthor
            Me.IsbnIdentifier = isbnIdentifier
            Me.BookName = bookName
        End Sub
    End Class

    Private Class ScoredBookRow
        Public ReadOnly Row As IndexedBookRow
        Public ReadOnly Score As Integer

        Public Sub New(row As IndexedBookRow, score As Integer)
            Me.Row = row
            Me.Score = score
        End Sub
    End Class

    ''' <summary>
    ''' A missing column or DBNull reads as an empty string, so a table without, say, an isbn column
    ''' still indexes, and those rows simply never score on it.
    ''' </summary>
    Public Function BuildIndex(source As DataTable) As HebrewSmartSearchIndex
        If source Is Nothing Then Throw New ArgumentNullException(NameOf(source))

        Dim rows = New List(Of IndexedBookRow)()
        For Each row As DataRow In source.Rows
            Dim indexedFields = New List(Of IndexedField)()
            For Each field In SearchFields
                Dim rawText = GetFieldValue(row, field.ColumnName)
                Dim normalizedText = NormalizeForComparison(rawText)
                ' The identifier is built from the raw text, not the normalized text, keeping only
                ' letters and digits, so "12-34 5" becomes "12345".
                indexedFields.Add(New IndexedField(normalizedText, SplitWords(normalizedText), If(field.IsIdentifier, NormalizeIdentifier(rawText), String.Empty)))
            Next

            ' Title, author and ISBN are stored again separately for the phrase bonuses and the
            ' whole-query ISBN check in ScoreRow.
            rows.Add(New IndexedBookRow(
                DirectCast(row.ItemArray.Clone(), Object()),
                indexedFields.ToArray(),
                NormalizeForComparison(GetFieldValue(row, "book_name")),
                NormalizeForComparison(GetFieldValue(row, "actor")),
                NormalizeIdentifier(GetFieldValue(row, "isbn")),
                GetFieldValue(row, "book_name")))
        Next

        ' DataTable.Clone copies structure only, so the index holds an empty schema to build
        ' result tables from.
        Return New HebrewSmartSearchIndex(source.Clone(), rows)
    End Function

    Public Function Search(index As HebrewSmartSearchIndex, searchText As String, cancellationToken As CancellationToken) As DataTable
        If index Is Nothing Then Throw New ArgumentNullException(NameOf(index))
        ' Nothing always means cancelled; callers must not treat it as "no results", which is an
        ' empty table.
        If cancellationToken.IsCancellationRequested Then Return Nothing

        Dim normalizedQuery = NormalizeForComparison(searchText)
        ' A blank or punctuation-only query returns every row in index order, unscored and
        ' unsorted.
        If normalizedQuery = String.Empty Then Return CreateResultTable(index, index.Rows, cancellationToken)

        Dim tokens = SplitWords(normalizedQuery)
        Dim matches = FindMatches(index.Rows, normalizedQuery, tokens, False, cancellationToken)
        If cancellationToken.IsCancellationRequested OrElse matches Is Nothing Then Return Nothing
        ' The fuzzy pass runs only when the strict pass found nothing, so typo matches never mix
        ' with exact hits.
        If matches.Count = 0 Then
            matches = FindMatches(index.Rows, normalizedQuery, tokens, True, cancellationToken)
        End If
        If cancellationToken.IsCancellationRequested OrElse matches Is Nothing Then Return Nothing

        SortMatches(matches)
        Return CreateResultTable(index, matches, cancellationToken)
    End Function

    ''' <summary>
    ''' Rebuilds the index on every call; repeated searches over the same table should build the
    ''' index once and use the other overload.
    ''' </summary>
    Public Function Search(source As DataTable, searchText As String) As DataTable
        Return Search(BuildIndex(source), searchText, CancellationToken.None)
    End Function

    Private Function FindMatches(rows As List(Of IndexedBookRow), normalizedQuery As String, tokens As String(), allowTypingErrors As Boolean, cancellationToken As CancellationToken) As List(Of ScoredBookRow)
        Dim matches = New List(Of ScoredBookRow)()
        ' Built from the whole query, so "965 123" gives "965123" and can equal a stored ISBN
        ' written with or without separators.
        Dim queryIdentifier = NormalizeIdentifier(normalizedQuery)
        Dim processed = 0

        For Each row In rows
            processed += 1
            If processed Mod 100 = 0 AndAlso cancellationToken.IsCancellationRequested Then Return Nothing

            Dim score = ScoreRow(row, normalizedQuery, queryIdentifier, tokens, allowTypingErrors)
            If score >= 0 Then matches.Add(New ScoredBookRow(row, score))
        Next

        Return matches
    End Function

    ''' <summary>
    ''' Tokens combine with AND: each token takes its best score over all columns, and a token found
    ''' nowhere drops the row with -1. Example: query "harry potter" against title "Harry Potter"
    ''' scores 130 per token (70 + 60 for a whole-word hit), 260 together, plus 180 for an exact
    ''' title phrase, total 440.
    ''' </summary>
    Private Function ScoreRow(row As IndexedBookRow, normalizedQuery As String, queryIdentifier As String, tokens As String(), allowTypingErrors As Boolean) As Integer
        ' An identifier of at least 5 characters equal to the row's ISBN returns a fixed 10000
        ' without checking tokens.
        If queryIdentifier.Length >= 5 AndAlso queryIdentifier = row.IsbnIdentifier Then Return 10000

        Dim total = 0
        For Each token In tokens
            Dim tokenScore = 0
            For fieldIndex = 0 To SearchFields.Length - 1
                tokenScore = Math.Max(tokenScore, ScoreField(row.Fields(fieldIndex), token, SearchFields(fieldIndex), allowTypingErrors))
            Next
            If tokenScore = 0 Then Return -1
            total += tokenScore
        Next

        total += GetPhraseBonus(row.NormalizedTitle, normalizedQuery, 180)
        total += GetPhraseBonus(row.NormalizedAuthor, normalizedQuery, 100)
        Return total
    End Function

    ''' <summary>
    ''' Tiers are tried from strongest to weakest and the first hit wins: identifier equal +100,
    ''' identifier contained +65, whole field +80, whole word +60, substring +40, spelling skeleton
    ''' +20, fuzzy +5. Because ScoreRow keeps the maximum, a title substring (70+40=110) beats a
    ''' category word match (35+60=95).
    ''' </summary>
    Private Function ScoreField(indexedField As IndexedField, token As String, field As SearchField, allowTypingErrors As Boolean) As Integer
        If indexedField.NormalizedText = String.Empty Then Return 0

        ' Identifier tiers need at least 3 characters; shorter tokens fall through to the text
        ' tiers.
        If field.IsIdentifier Then
            Dim queryIdentifier = NormalizeIdentifier(token)
            If queryIdentifier.Length >= 3 AndAlso indexedField.Identifier = queryIdentifier Then Return field.Weight + 100
            If queryIdentifier.Length >= 3 AndAlso indexedField.Identifier.Contains(queryIdentifier) Then Return field.Weight + 65
        End If

        If indexedField.NormalizedText = token Then Return field.Weight + 80

        For Each word In indexedField.Words
            If word = token Then Return field.Weight + 60
        Next

        If indexedField.NormalizedText.Contains(token) Then Return field.Weight + 40
        If IsFullDefectiveMatch(indexedField.Words, token) Then Return field.Weight + 20
        If allowTypingErrors AndAlso HasCloseWord(indexedField.Words, token) Then Return field.Weight + 5
        Return 0
    End Function

    ''' <summary>
    ''' Compares the whole query to the whole field: exact gives the full bonus, containment half
    ''' and skeleton containment a third, using integer division, so 180 yields 180, 90 or 60. An
    ''' empty field always yields 0 because the query is never empty here.
    ''' </summary>
    Private Function GetPhraseBonus(normalizedField As String, normalizedQuery As String, exactBonus As Integer) As Integer
        If normalizedField = normalizedQuery Then Return exactBonus
        If normalizedField.Contains(normalizedQuery) Then Return exactBonus \ 2

        Dim querySkeleton = CreateSpellingSkeleton(normalizedQuery)
        Dim fieldSkeleton = CreateSpellingSkeleton(normalizedField)
        If querySkeleton.Length >= 3 AndAlso fieldSkeleton.Contains(querySkeleton) Then Return exactBonus \ 3
        Return 0
    End Function

    ''' <summary>
    ''' Drops vav and yod from both sides, so words differing only in full versus defective Hebrew
    ''' spelling still match; each side needs at least 4 letters and a skeleton of at least 3, and
    ''' containment counts in either direction.
    ''' </summary>
    Private Function IsFullDefectiveMatch(words As String(), token As String) As Boolean
        If token.Length < 4 Then Return False
        Dim tokenSkeleton = CreateSpellingSkeleton(token)
        If tokenSkeleton.Length < 3 Then Return False

        For Each word In words
            If word.Length < 4 Then Continue For
            Dim wordSkeleton = CreateSpellingSkeleton(word)
            If wordSkeleton.Length < 3 Then Continue For
            If wordSkeleton = tokenSkeleton OrElse wordSkeleton.Contains(tokenSkeleton) OrElse tokenSkeleton.Contains(wordSkeleton) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' A token of 5 letters allows one edit, and every pairing of word and token variants is tried;
    ''' the length-difference test skips the distance computation when lengths alone exceed the
    ''' tolerance.
    ''' </summary>
    Private Function HasCloseWord(words As String(), token As String) As Boolean
        Dim maxDistance = GetAllowedDistance(token.Length)
        If maxDistance = 0 Then Return False

        For Each word In words
            For Each wordVariant In GetWordVariants(word)
                For Each tokenVariant In GetWordVariants(token)
                    If Math.Abs(wordVariant.Length - tokenVariant.Length) <= maxDistance AndAlso
                       DamerauLevenshteinDistance(wordVariant, tokenVariant) <= maxDistance Then Return True
                Next
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Strips up to two leading prefix letters, each time only while the current word is longer
    ''' than 4 letters: a 6-letter word starting with two prefix letters yields itself plus 5- and
    ''' 4-letter variants, and a 5-letter word yields only one shorter variant.
    ''' </summary>
    Private Function GetWordVariants(word As String) As List(Of String)
        Dim variants = New List(Of String)() From {word}
        Dim value = word
        For prefixesRemoved = 1 To 2
            If value.Length <= 4 OrElse Not IsCommonHebrewPrefix(value(0)) Then Exit For
            value = value.Substring(1)
            variants.Add(value)
        Next
        Return variants
    End Function

    ''' <summary>
    ''' The seven Hebrew letters that commonly attach to a word as one-letter prefixes.
    ''' </summary>
    Private Function IsCommonHebrewPrefix(character As Char) As Boolean
        Return "והבכלמש".Contains(character)
    End Function

    ''' <summary>
    ''' Up to 3 characters disables fuzzy matching, 4 to 6 allows one edit, 7 or more allows two.
    ''' </summary>
    Private Function GetAllowedDistance(textLength As Integer) As Integer
        If textLength <= 3 Then Return 0
        If textLength <= 6 Then Return 1
        Return 2
    End Function

    ''' <summary>
    ''' Optimal-string-alignment distance over a full (n+1)×(m+1) table, where an adjacent
    ''' transposition costs one edit, so "abcd" versus "abdc" is 1 rather than 2.
    ''' </summary>
    Private Function DamerauLevenshteinDistance(source As String, target As String) As Integer
        Dim rows = source.Length + 1
        Dim columns = target.Length + 1
        Dim distance = New Integer(rows - 1, columns - 1) {}
        For row = 0 To rows - 1
            distance(row, 0) = row
        Next
        For column = 0 To columns - 1
            distance(0, column) = column
        Next

        For row = 1 To rows - 1
            For column = 1 To columns - 1
                Dim substitutionCost = If(source(row - 1) = target(column - 1), 0, 1)
                Dim current = Math.Min(distance(row - 1, column) + 1, Math.Min(distance(row, column - 1) + 1, distance(row - 1, column - 1) + substitutionCost))
                ' Only looks two cells back, so a transposed pair cannot also be edited again.
                If row > 1 AndAlso column > 1 AndAlso source(row - 1) = target(column - 2) AndAlso source(row - 2) = target(column - 1) Then
                    current = Math.Min(current, distance(row - 2, column - 2) + 1)
                End If
                distance(row, column) = current
            Next
        Next

        Return distance(rows - 1, columns - 1)
    End Function

    ''' <summary>
    ''' FormD decomposition splits accents and niqqud into non-spacing marks, which are then
    ''' dropped. Quote marks vanish without leaving a gap, so abbreviations written with geresh or
    ''' gershayim stay one word. Other non-alphanumerics become spaces and runs of spaces collapse,
    ''' so "Tom's  Book!" becomes "toms book".
    ''' </summary>
    Public Shared Function NormalizeForComparison(value As String) As String
        If String.IsNullOrWhiteSpace(value) Then Return String.Empty

        Dim decomposed = value.Normalize(NormalizationForm.FormD)
        Dim builder = New StringBuilder()
        For Each character In decomposed
            If CharUnicodeInfo.GetUnicodeCategory(character) = UnicodeCategory.NonSpacingMark Then Continue For
            If IsQuoteMark(character) Then Continue For
            If Char.IsLetterOrDigit(character) Then
                builder.Append(NormalizeFinalLetter(Char.ToLowerInvariant(character)))
            Else
                builder.Append(" "c)
            End If
        Next

        Return String.Join(" ", builder.ToString().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    Private Shared Function IsQuoteMark(character As Char) As Boolean
        Return character = "'"c OrElse
               character = """"c OrElse
               character = "׳"c OrElse
               character = "״"c OrElse
               character = "‘"c OrElse
               character = "’"c OrElse
               character = ChrW(&H201C) OrElse
               character = ChrW(&H201D)
    End Function

    ''' <summary>
    ''' Keeps letters and digits only, lowercased, with no diacritic removal or final-letter
    ''' folding.
    ''' </summary>
    Private Function NormalizeIdentifier(value As String) As String
        If String.IsNullOrWhiteSpace(value) Then Return String.Empty

        Dim builder = New StringBuilder()
        For Each character In value
            If Char.IsLetterOrDigit(character) Then builder.Append(Char.ToLowerInvariant(character))
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Removes vav and yod, the letters whose presence differs between full and defective Hebrew
    ''' spelling.
    ''' </summary>
    Private Function CreateSpellingSkeleton(value As String) As String
        Dim builder = New StringBuilder()
        For Each character In value
            If character = "ו"c OrElse character = "י"c Then Continue For
            builder.Append(character)
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Folding final forms lets a word typed partway, ending in a regular letter, match the stored
    ''' word's final form.
    ''' </summary>
    Private Shared Function NormalizeFinalLetter(character As Char) As Char
        Select Case character
            Case "ך"c : Return "כ"c
            Case "ם"c : Return "מ"c
            Case "ן"c : Return "נ"c
            Case "ף"c : Return "פ"c
            Case "ץ"c : Return "צ"c
        End Select
        Return character
    End Function

    ''' <summary>
    ''' Splitting on single spaces suffices because normalized text contains no other whitespace.
    ''' </summary>
    Private Function SplitWords(normalizedText As String) As String()
        Return normalizedText.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Function GetFieldValue(row As DataRow, columnName As String) As String
        If Not row.Table.Columns.Contains(columnName) OrElse row.IsNull(columnName) Then Return String.Empty
        Return Convert.ToString(row(columnName))
    End Function

    ''' <summary>
    ''' Orders by score descending, then title ignoring case in the current culture; List.Sort is
    ''' unstable, so rows equal on both keys may come out in any order.
    ''' </summary>
    Private Sub SortMatches(matches As List(Of ScoredBookRow))
        matches.Sort(Function(left, right)
                         Dim compare = right.Score.CompareTo(left.Score)
                         If compare <> 0 Then Return compare
                         Return StringComparer.CurrentCultureIgnoreCase.Compare(left.Row.BookName, right.Row.BookName)
                     End Function)
    End Sub

    ''' <summary>
    ''' Rows.Add with an object array fills columns by position, which works because the schema and
    ''' ItemArray both come from the same source table.
    ''' </summary>
    Private Function CreateResultTable(index As HebrewSmartSearchIndex, matches As List(Of ScoredBookRow), cancellationToken As CancellationToken) As DataTable
        Dim result = index.Schema.Clone()
        Dim processed = 0
        For Each match In matches
            processed += 1
            If processed Mod 100 = 0 AndAlso cancellationToken.IsCancellationRequested Then Return Nothing
            result.Rows.Add(match.Row.Values)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Same as the scored overload, but keeps index order for the empty-query path.
    ''' </summary>
    Private Function CreateResultTable(index As HebrewSmartSearchIndex, rows As List(Of IndexedBookRow), cancellationToken As CancellationToken) As DataTable
        Dim result = index.Schema.Clone()
        Dim processed = 0
        For Each row In rows
            processed += 1
            If processed Mod 100 = 0 AndAlso cancellationToken.IsCancellationRequested Then Return Nothing
            result.Rows.Add(row.Values)
        Next
        Return result
    End Function
End Class

''' <summary>
''' Holds the index returned by BuildIndex: an empty schema clone and the normalized rows, in the
''' source table's row order.
''' </summary>
Public Class HebrewSmartSearchIndex
    Friend ReadOnly Schema As DataTable
    Friend ReadOnly Rows As List(Of HebrewSmartSearchService.IndexedBookRow)

    Friend Sub New(schema As DataTable, rows As List(Of HebrewSmartSearchService.IndexedBookRow))
        Me.Schema = schema
        Me.Rows = rows
    End Sub
End Class
