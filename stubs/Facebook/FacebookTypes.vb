' Stand-ins for the Facebook SDK's FacebookApiException, FacebookMediaObject and its sign-in
' classes FacebookOAuthClient and FacebookOAuthResult. Sign-in is a service that is not rebuilt:
' every sign-in is approved with a new token.

''' <summary>
''' Thrown for what the store can't answer: an unknown table, column or method, a malformed query.
''' </summary>
Public Class FacebookApiException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class

Public Class FacebookMediaObject

    Public Property FileName As String
    Public Property ContentType As String
    Friend Value As Byte()

    Public Sub SetValue(ByVal value As Byte())
        Me.Value = value
    End Sub

End Class

Public Class FacebookOAuthClient

    ''' <summary>
    ''' The address that the login dialog is sent back to once the user has signed in: the success
    ''' page with a new token in its fragment, as response_type token asks. With logout, the logout
    ''' page, which carries no result.
    ''' </summary>
    Public Shared Function GetLoginUrl(ByVal appId As String, ByVal redirectUri As Uri, ByVal extendedPermissions As String(),
                                       ByVal logout As Boolean, ByVal loginParameters As IDictionary(Of String, Object)) As Uri
        If logout Then Return New Uri("https://www.facebook.com/logout.php")
        If redirectUri Is Nothing Then redirectUri = New Uri("https://www.facebook.com/connect/login_success.html")
        Return New Uri(redirectUri.AbsoluteUri & "#access_token=" & Guid.NewGuid().ToString("N") & "&expires_in=3600")
    End Function

End Class

Public Class FacebookOAuthResult

    Public ReadOnly Property IsSuccess As Boolean
    Public ReadOnly Property AccessToken As String

    Private Sub New(ByVal accessToken As String)
        Me.IsSuccess = accessToken IsNot Nothing
        Me.AccessToken = accessToken
    End Sub

    ''' <summary>
    ''' Reads access_token, or error, from the address's fragment or query; False when it has neither.
    ''' </summary>
    Public Shared Function TryParse(ByVal uri As Uri, ByRef result As FacebookOAuthResult) As Boolean
        result = Nothing
        For Each part In {uri.Fragment, uri.Query}
            Dim fields = part.TrimStart("#"c, "?"c).Split("&"c).Select(Function(pair) pair.Split("="c)).
                Where(Function(pair) pair.Length = 2).ToDictionary(Function(pair) pair(0), Function(pair) Uri.UnescapeDataString(pair(1)))
            If fields.ContainsKey("access_token") Then
                result = New FacebookOAuthResult(fields("access_token"))
            ElseIf fields.ContainsKey("error") Then
                result = New FacebookOAuthResult(Nothing)
            End If
            If result IsNot Nothing Then Return True
        Next
        Return False
    End Function

End Class
