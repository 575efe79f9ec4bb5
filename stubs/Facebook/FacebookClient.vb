' Stand-in for the Facebook SDK's FacebookClient and for the Facebook service behind it, which
' can't be reached here: queries and posts are answered from a JSON store on this machine, the
' file named by FACEBOOK_STUB_DATA, else facebook.json beside Facebook.dll.
Imports System.IO
Imports System.Web.Script.Serialization

Public Class FacebookClient

    ''' <summary>
    ''' Sign-in approves every user, so any token is taken.
    ''' </summary>
    Public Sub New(ByVal accessToken As String)
    End Sub

    ''' <summary>
    ''' Answers an FQL query: one row a match, its fields in the SELECT's order.
    ''' </summary>
    Public Function Query(ByVal fql As String) As Object
        Return New FqlQuery(fql, FacebookStore.Load()).Execute()
    End Function

    ''' <summary>
    ''' Runs the REST method named by the "method" parameter and writes the store back.
    ''' </summary>
    Public Function Post(ByVal parameters As Object) As Object
        Dim args As IDictionary(Of String, Object) = DirectCast(parameters, IDictionary(Of String, Object))
        Dim method As String = CStr(Field(args, "method"))
        If method Is Nothing Then Throw New FacebookApiException("No method was given.")
        If method.StartsWith("facebook.") Then method = method.Substring("facebook.".Length)

        Dim store As Dictionary(Of String, Object) = FacebookStore.Load()
        Dim meId As String = CStr(store("me"))
        Dim owner As String = If(Field(args, "uid"), meId).ToString()
        Dim row As Dictionary(Of String, Object)
        Dim answer As Object

        Select Case method
            Case "stream.publish"
                Dim source As String = If(Field(args, "target_id"), meId).ToString()
                row = FacebookStore.AddRow(store, "stream", "post_id", source)
                row("source_id") = source
                row("actor_id") = meId
                row("message") = Field(args, "message")
                row("created_time") = DateTimeOffset.UtcNow.ToUnixTimeSeconds()
                answer = row("post_id")
            Case "photos.upload"
                Dim media As FacebookMediaObject = DirectCast(Field(args, "source"), FacebookMediaObject)
                row = FacebookStore.AddRow(store, "photo", "pid", owner)
                row("aid") = Field(args, "aid")
                row("owner") = owner
                row("caption") = Field(args, "caption")
                row("file_name") = media.FileName
                row("content_type") = media.ContentType
                row("size") = media.Value.Length
                answer = FacebookStore.Answer(row, "")
            Case "photos.createAlbum"
                row = FacebookStore.AddRow(store, "album", "aid", owner)
                row("owner") = owner
                row("name") = Field(args, "name")
                row("can_upload") = True
                answer = FacebookStore.Answer(row, "")
            Case "links.post"
                row = FacebookStore.AddRow(store, "link", "link_id", owner)
                row("owner") = owner
                row("url") = Field(args, "url")
                row("comment") = Field(args, "comment")
                answer = row("link_id")
            Case "notes.create"
                row = FacebookStore.AddRow(store, "note", "note_id", meId)
                row("uid") = meId
                row("title") = Field(args, "title")
                row("content") = Field(args, "content")
                answer = row("note_id")
            Case Else
                Throw New FacebookApiException("Unknown method: " & method)
        End Select

        FacebookStore.Save(store)
        Return answer
    End Function

End Class

''' <summary>
''' The JSON store: "me" holds the signed-in user's uid, every other key a table of rows.
''' </summary>
Friend Module FacebookStore

    ''' <summary>
    ''' A field of a row or a parameter of a post; Nothing where it is missing.
    ''' </summary>
    Friend Function Field(ByVal fields As IDictionary(Of String, Object), ByVal name As String) As Object
        Dim value As Object = Nothing
        fields.TryGetValue(name, value)
        Return value
    End Function

    Friend Function StorePath() As String
        Dim path As String = Environment.GetEnvironmentVariable("FACEBOOK_STUB_DATA")
        If String.IsNullOrEmpty(path) Then
            path = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(FacebookStore).Assembly.Location), "facebook.json")
        End If
        Return path
    End Function

    Friend Function Load() As Dictionary(Of String, Object)
        Return DirectCast(New JavaScriptSerializer().DeserializeObject(File.ReadAllText(StorePath())), Dictionary(Of String, Object))
    End Function

    Friend Sub Save(ByVal store As Dictionary(Of String, Object))
        File.WriteAllText(StorePath(), New JavaScriptSerializer().Serialize(store))
    End Sub

    ''' <summary>
    ''' Adds a row to a table, made if missing, with a new id of the form owner_number first.
    ''' </summary>
    Friend Function AddRow(ByVal store As Dictionary(Of String, Object), ByVal table As String, ByVal idColumn As String, ByVal owner As String) As Dictionary(Of String, Object)
        Dim rows As New List(Of Object)
        If store.ContainsKey(table) Then rows.AddRange(DirectCast(store(table), IEnumerable(Of Object)))
        Dim row As New Dictionary(Of String, Object) From {{idColumn, owner & "_" & (rows.Count + 1)}}
        rows.Add(row)
        store(table) = rows
        Return row
    End Function

    ''' <summary>
    ''' A stored value as the service answers it: objects keep their order and are read by
    ''' position or name, lists become lists, and a relative picture path becomes the file://
    ''' address of that file beside the store.
    ''' </summary>
    Friend Function Answer(ByVal value As Object, ByVal column As String) As Object
        If TypeOf value Is IDictionary(Of String, Object) Then
            Dim obj As New JsonObject
            For Each pair In DirectCast(value, IDictionary(Of String, Object))
                obj.Add(pair.Key, Answer(pair.Value, pair.Key))
            Next
            Return obj
        ElseIf TypeOf value Is String Then
            If column.StartsWith("pic") AndAlso Not Uri.IsWellFormedUriString(CStr(value), UriKind.Absolute) Then
                Return New Uri(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(StorePath())), CStr(value))).AbsoluteUri
            End If
            Return value
        ElseIf TypeOf value Is IEnumerable(Of Object) Then
            Return DirectCast(value, IEnumerable(Of Object)).Select(Function(item) Answer(item, column)).ToList()
        End If
        Return value
    End Function

End Module
