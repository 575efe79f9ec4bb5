' Part of the stand-in for the Facebook service: reads the FQL that the program sends,
' SELECT columns FROM table WHERE conditions joined by AND, where a condition is
' "column = value" or "column IN (subquery)", and answers it from the store.
Imports System.Globalization

''' <summary>
''' Splits the FQL text into tokens once in the constructor; Execute then reads them in order
''' through _position, and SelectRows calls itself for each IN subquery, filtering the rows of the
''' loaded store by comparing values as text. Only SELECT, FROM, WHERE with = or IN, and AND are
''' read. Real FQL also took OR, ORDER BY, LIMIT and functions other than me(); here these raise
''' FacebookApiException as malformed. Unlike the service, it needs no WHERE clause on an indexable
''' column.
''' </summary>
Friend Class FqlQuery

    Private ReadOnly _store As Dictionary(Of String, Object)
    Private ReadOnly _tokens As New List(Of String)
    Private _position As Integer

    Friend Sub New(ByVal fql As String, ByVal store As Dictionary(Of String, Object))
        _store = store
        Dim i As Integer = 0
        While i < fql.Length
            Dim c As Char = fql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "'"c Then
                ' A string token keeps its opening quote, so that it never reads as a name.
                Dim text As New Text.StringBuilder("'")
                i += 1
                While i < fql.Length AndAlso fql(i) <> "'"c
                    If fql(i) = "\"c Then i += 1
                    If i < fql.Length Then text.Append(fql(i))
                    i += 1
                End While
                If i >= fql.Length Then Throw New FacebookApiException("Unterminated string in FQL: " & fql)
                i += 1
                _tokens.Add(text.ToString())
            ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                Dim start As Integer = i
                While i < fql.Length AndAlso (Char.IsLetterOrDigit(fql(i)) OrElse fql(i) = "_"c)
                    i += 1
                End While
                _tokens.Add(fql.Substring(start, i - start))
            Else
                _tokens.Add(c)
                i += 1
            End If
        End While
    End Sub

    Friend Function Execute() As IList(Of Object)
        Dim rows As IList(Of Object) = SelectRows()
        Accept(";")
        If _position < _tokens.Count Then Throw Malformed()
        Return rows
    End Function

    Private Function SelectRows() As IList(Of Object)
        Expect("SELECT")
        Dim columns As New List(Of String)
        Do
            columns.Add(Name())
        Loop While Accept(",")
        Expect("FROM")
        Dim tableName As String = Name()
        If Not _store.ContainsKey(tableName) OrElse tableName = "me" Then Throw New FacebookApiException("Unknown table: " & tableName)
        Dim table As List(Of IDictionary(Of String, Object)) =
            DirectCast(_store(tableName), IEnumerable(Of Object)).Cast(Of IDictionary(Of String, Object)).ToList()
        For Each column In columns
            CheckColumn(table, tableName, column)
        Next

        Dim rows As IEnumerable(Of IDictionary(Of String, Object)) = table
        If Accept("WHERE") Then
            Do
                Dim column As String = Name()
                CheckColumn(table, tableName, column)
                Dim values As List(Of String)
                If Accept("=") Then
                    values = New List(Of String) From {Value()}
                ElseIf Accept("IN") Then
                    Expect("(")
                    values = SelectRows().Select(Function(found) Text(DirectCast(found, JsonObject).Item(0))).ToList()
                    Expect(")")
                Else
                    Throw Malformed()
                End If
                rows = rows.Where(Function(row) values.Contains(Text(Field(row, column)))).ToList()
            Loop While Accept("AND")
        End If

        Return rows.Select(Function(row)
                               Dim answer As New JsonObject
                               For Each column In columns
                                   answer.Add(column, FacebookStore.Answer(Field(row, column), column))
                               Next
                               Return CObj(answer)
                           End Function).ToList()
    End Function

    Private Shared Sub CheckColumn(ByVal table As List(Of IDictionary(Of String, Object)), ByVal tableName As String, ByVal column As String)
        ' A column that one row lacks answers Nothing; one that no row has is unknown.
        If table.Count > 0 AndAlso Not table.Any(Function(row) row.ContainsKey(column)) Then
            Throw New FacebookApiException("Unknown column " & column & " in table " & tableName)
        End If
    End Sub

    ''' <summary>
    ''' Ids and values compare as text.
    ''' </summary>
    Private Shared Function Text(ByVal value As Object) As String
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

    Private Function Value() As String
        Dim token As String = NextToken()
        If String.Equals(token, "me", StringComparison.OrdinalIgnoreCase) Then
            Expect("(")
            Expect(")")
            Return Text(_store("me"))
        ElseIf token.StartsWith("'") Then
            Return token.Substring(1)
        ElseIf token.All(AddressOf Char.IsDigit) Then
            Return token
        End If
        Throw Malformed()
    End Function

    Private Function Name() As String
        Dim token As String = NextToken()
        If Not (Char.IsLetter(token(0)) OrElse token(0) = "_"c) Then Throw Malformed()
        Return token
    End Function

    Private Function NextToken() As String
        If _position >= _tokens.Count Then Throw Malformed()
        _position += 1
        Return _tokens(_position - 1)
    End Function

    Private Function Accept(ByVal token As String) As Boolean
        If _position < _tokens.Count AndAlso String.Equals(_tokens(_position), token, StringComparison.OrdinalIgnoreCase) Then
            _position += 1
            Return True
        End If
        Return False
    End Function

    Private Sub Expect(ByVal token As String)
        If Not Accept(token) Then Throw Malformed()
    End Sub

    Private Function Malformed() As FacebookApiException
        Return New FacebookApiException("Malformed FQL near token " & (_position + 1))
    End Function

End Class
