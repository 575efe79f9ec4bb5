' Shows a Facebook login page in an embedded browser and hands the OAuth outcome back to the
' caller. The caller sets the app ID, permission and logout fields before the form loads, and Load
' turns them into a login URL. Each finished navigation is checked for an OAuth result, which is
' stored in FbOAuthResult and sets DialogResult.
Imports Facebook
Public Class frmFbLoginDialog

    Public strAppID As String = String.Empty
    Public strPermissions As String()
    Public bolLogout As Boolean
    Public lOut As Boolean = False

    Private mNavigateUri As Uri
    Private mFbOAuthResult As FacebookOAuthResult

    Public Property FbOAuthResult() As FacebookOAuthResult
        Get
            Return mFbOAuthResult
        End Get
        Set(ByVal value As FacebookOAuthResult)
            mFbOAuthResult = value
        End Set
    End Property

    ''' <summary>
    ''' ロード時 Load Form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmFbLoginDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '値を取得できない　のでスクリプトエラーを無視する
        WebBrowser1.ScriptErrorsSuppressed = True

        Dim parameters As New Dictionary(Of String, Object)
        ' With "token", the access token comes back in the redirect URL that the Navigated handler
        ' parses.
        parameters.Add("response_type", "token")
        parameters.Add("display", "popup") ' iphone, touch, popup がある

        'NavigateUrl取得
        Try
            ' If building the URL or navigating fails, a message box is shown and the browser
            ' stays blank.
            mNavigateUri = FacebookOAuthClient.GetLoginUrl(strAppID, Nothing, strPermissions, bolLogout, parameters)
            WebBrowser1.Navigate(mNavigateUri)
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try

    End Sub

    ''' <summary>
    ''' ブラウザーナビゲーター
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        Dim uri As Uri = e.Url
        Dim oauthResult As FacebookOAuthResult = Nothing
        ' Pages that are not an OAuth result reset FbOAuthResult to Nothing, so the value always
        ' reflects the latest navigation.
        If FacebookOAuthResult.TryParse(uri, oauthResult) Then
            FbOAuthResult = oauthResult
            ' A refused or failed login gives No rather than Cancel.
            Me.DialogResult = If(oauthResult.IsSuccess, DialogResult.OK, DialogResult.No)
        Else
            'エラーがある場合　 if parse failure
            FbOAuthResult = Nothing
        End If
    End Sub

End Class
