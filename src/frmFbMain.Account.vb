' Signs the user in to Facebook through a login dialog, keeps the resulting access token in a
' shared field, and fills the form's tabs from FQL queries run with that token. The login button
' can first run the same dialog in logout mode, then stores the token and loads the data for the
' current tab. Each loader checks that token is non-empty before querying. Failures are reported
' in a message box, through cLogger.errLog with DirName, or both, and results are written straight
' into controls. gUid links the profile query to the rest: login sets it to me() and the profile
' load replaces it with the returned uid.
Imports Facebook

Partial Public Class frmFbMain
    Inherits System.Windows.Forms.Form

    '共有変数
    '認証トークンID
    Public Shared targetId As String = String.Empty
    ''' <summary>
    ''' An empty token means not signed in: every loader here tests it with String.IsNullOrEmpty,
    ''' and an unsuccessful login resets it to empty.
    ''' </summary>
    Public Shared token As String = ""

    'アプリケーションパス設定
    Public Shared DirName As String = Application.StartupPath

    'ログイン
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        'アプリケーション認証
        'ログアウト時ブラウザーのキャンセル処理
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift And (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            Dim logoutDialog As New frmFbLoginDialog
            With logoutDialog
                .strAppID = mAppid
                .strPermissions = mPermissions
                .bolLogout = True
                .ShowDialog()
                .Dispose()
            End With
        End If
        ' facebookLogin catches its own exceptions, so fPagesCreate and fPagesChg run next whether
        ' or not a token was obtained.
        Call facebookLogin()
        Call fPagesCreate()
        Call fPagesChg()
    End Sub

    'facebookログインとアクセストークンの取得
    Private Sub facebookLogin()
        Try
            Dim fbApp As frmFbLoginDialog
            '認証処理
            fbApp = New frmFbLoginDialog
            With fbApp
                .strAppID = mAppid
                .strPermissions = mPermissions
                .bolLogout = False
                .ShowDialog()
                ' FbOAuthResult is a plain field, so it can still be read after the dialog is freed.
                .Dispose()
            End With

            ' A Nothing result leaves token and the shown data as they were; only a result that is
            ' not successful clears token.
            If fbApp.FbOAuthResult Is Nothing Then Exit Sub

            If fbApp.FbOAuthResult.IsSuccess Then
                token = fbApp.FbOAuthResult.AccessToken.ToString()
                'UserID入力変更
                ' gUid is reset to "me()" on each login, whatever tab is shown, so the profile query
                ' targets the signed-in user.
                gUid = "me()"
                ' Only tabs 0 to 2 are reloaded here, and index 2 loads the stream list, whereas
                ' selecting tab 2 runs PostSimple.
                If tbcPersonal.SelectedIndex = 0 Then
                    GetPersonalInfo()
                ElseIf tbcPersonal.SelectedIndex = 1 Then
                    GetFriendListPic()
                ElseIf tbcPersonal.SelectedIndex = 2 Then
                    GetStreamList()
                End If
            Else
                token = ""
            End If
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
            cLogger.errLog(DirName, "facebookLogin:" & ex.StackTrace)
        End Try
    End Sub

    'アプリケーション終了
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    'プレビュー
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If String.IsNullOrEmpty(token) Then
            MsgBox("認証設定がありません。" & vbCrLf & "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "認証設定なし")
        Else
            GetPersonalInfo()
        End If
    End Sub

    'タブクリック
    Private Sub tbcPersonal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcPersonal.SelectedIndexChanged
        'プレビュー実行時、表示設定変更
        ' Tabs 5 and 6 trigger no action.
        Select Case tbcPersonal.SelectedIndex
            ' Every selection change runs the matching action at once; GetPersonalInfo and
            ' GetFriendListPic show the sign-in message when token is empty, so switching to them
            ' before login prompts each time.
            Case 0
                'プレビュー
                Call GetPersonalInfo()
            Case 1
                Call GetFriendListPic()
            Case 2
                '単文投稿
                Call PostSimple()
            Case 3
                '画像投稿
                Call PostPic()
            Case 4
                'リンク
                Call PostLink()

            Case 5
            Case 6
        End Select
    End Sub

    'Personalinfo読込
    Private Sub GetPersonalInfo()
        If String.IsNullOrEmpty(token) Then
            MsgBox("認証設定がありません。" & vbCrLf & "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "認証設定がありません")
            Exit Sub
        End If

        'Graph API1の読込（Query言語）
        Dim fql As String
        ' gUid is inserted as-is, so it must be a valid FQL uid expression such as me() or a
        ' numeric id. The select order fixes the positions read below: 0 name, 1 sex, 2
        ' hometown_location, 4 current_location, 5 interests, 6 work_history, 7 about_me, 8
        ' pic_big and 9 uid, with first_name at 3 never read.
        fql = String.Format("SELECT name,sex,hometown_location,first_name,current_location,interests,work_history,about_me,pic_big,uid FROM user where uid = {0};", gUid)
        Dim cli As FacebookClient = New FacebookClient(token)

        Try
            ' Fields are read by position through late binding on rows(0); an empty result makes
            ' rows(0) throw, which the outer Catch turns into the error message box.
            Dim rows As IList(Of Object) = DirectCast(cli.Query(fql), IList(Of Object))

            If String.IsNullOrEmpty(rows(0)(0)) Then
                txtUserName.Text = ""
            Else
                txtUserName.Text = rows(0)(0).ToString().Trim()
            End If

            If String.IsNullOrEmpty(rows(0)(1)) Then
                txtSei.Text = "設定なし"
            Else
                ' Any value other than male, including an unexpected one, is shown as female.
                If rows(0)(1).ToString.Trim = "male" Then 'facebook連携は男性は"male"で返す（"男"はNG）
                    txtSei.Text = "男性"
                Else
                    txtSei.Text = "女性" 'facebook連携は女性は"female"で返す（"女"はNG）
                End If
            End If

            If rows(0)(2) Is Nothing Then
                txtBirth.Text = "設定なし"
            Else
                Try
                    ' The hometown location is what fills txtBirth. The comma count of its string
                    ' form is used as an index: text with three comma-separated parts gives iRep 2
                    ' and so reads element 2. Any failure in this lookup shows 設定なし instead of
                    ' aborting the whole profile.
                    Dim iRep As Integer = rows(0)(2).ToString.Length - Replace(rows(0)(2).ToString, ",", "").Length
                    If String.IsNullOrEmpty(rows(0)(2)(iRep)) Then
                        txtBirth.Text = "設定なし"
                    Else
                        txtBirth.Text = rows(0)(2)(iRep).ToString.Trim()
                    End If
                Catch ex As Exception
                    txtBirth.Text = "設定なし"
                End Try
            End If

            If rows(0)(4) Is Nothing Then
                txtAddress.Text = "設定なし"
            Else
                Try
                    ' Same comma-count lookup as above, applied to current_location for the
                    ' address box.
                    Dim iRep As Integer = rows(0)(4).ToString.Length - Replace(rows(0)(4).ToString, ",", "").Length
                    If String.IsNullOrEmpty(rows(0)(4)(iRep)) Then
                        txtAddress.Text = "設定なし"
                    Else
                        txtAddress.Text = rows(0)(4)(iRep).ToString.Trim()
                    End If
                Catch ex As Exception
                    txtAddress.Text = "設定なし"
                End Try
            End If

            If String.IsNullOrEmpty(rows(0)(5)) Then
                txtInterest.Text = "設定なし"
            Else
                txtInterest.Text = rows(0)(5).ToString.Trim()
            End If

            If rows(0)(6) Is Nothing Then
                txtJob.Text = "設定なし"
            Else
                ' Only the first work_history entry is shown, using its element 1.
                If rows(0)(6).count < 1 Then
                    txtJob.Text = "設定なし"
                Else
                    txtJob.Text = rows(0)(6)(0)(1).ToString().Trim()
                End If
            End If

            If String.IsNullOrEmpty(rows(0)(7)) Then
                txtJico.Text = "設定なし"
            Else
                txtJico.Text = rows(0)(7).ToString.Trim()
            End If
            If String.IsNullOrEmpty(rows(0)(8)) Then
                ' With no picture URL, Load() without an argument reloads from the PictureBox's
                ' current ImageLocation.
                pcbPersonal.Load()
            Else
                pcbPersonal.Load(rows(0)(8).ToString.Trim())
            End If
            llbProfile.Text = "詳細プロフィールを見る"
            ' Replacing me() with the uid returned by the query makes later profile loads use that
            ' id.
            gUid = rows(0)(9)

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
            cLogger.errLog(DirName, "GetPersonalInfo:" & ex.StackTrace)
        End Try
    End Sub

    'Friendlist・画像付き読込
    Private Sub GetFriendListPic()
        If String.IsNullOrEmpty(token) Then
            MsgBox("認証設定がありません。" & vbCrLf & "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "認証設定なし")
            Exit Sub
        End If

        'Graph API1の読込（Query言語）
        Dim fql As String
        ' The friend list always queries the signed-in user's friends, not gUid.
        fql = String.Format("SELECT name,pic_square,uid FROM user WHERE uid IN (SELECT uid2 FROM friend WHERE uid1={0})", "me()")

        Dim cli As FacebookClient = New FacebookClient(token)
        Dim rows As Object = Nothing
        ' If the query fails, the method exits before clearing, so the previous list stays. Only
        ' API errors show a message; other errors are just logged.
        Try
            rows = DirectCast(cli.Query(fql), IList(Of Object))
        Catch ex As FacebookApiException
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
            cLogger.errLog(DirName, ex.StackTrace)
            Exit Sub
        Catch ex As Exception
            cLogger.errLog(DirName, ex.StackTrace)
            Exit Sub
        End Try

        '一覧クリア
        lsvFriends.Items.Clear()
        imlFriends.Images.Clear()

        'イメージをメモリに読み込む
        Dim iw As Integer = 50
        Dim ih As Integer = 50

        ' ImageSize is set before any image is added, so each picture is shown at 50x50.
        Try
            'イメージリストにサイズを設定
            imlFriends.ImageSize = New Size(iw, ih)
            'ListViewに設定
            lsvFriends.LargeImageList = imlFriends

            Dim url As String = String.Empty

            Dim i As Integer
            ' Exactly one image is added per row, fetched or blank, which keeps image index i
            ' matching the index passed with item i to Items.Add.
            For i = 0 To rows.Count() - 1

                url = rows(i)(1).ToString

                Try
                    'データを取得する
                    Using web As System.Net.WebClient = New System.Net.WebClient(), st As System.IO.Stream = web.OpenRead(url), img As Image = Image.FromStream(st)
                        'イメージリストに追加
                        ' A copy goes in, which needs neither the stream nor img.
                        imlFriends.Images.Add(New Bitmap(img))
                    End Using
                Catch ex As Exception
                    ' A picture that can't be had leaves a blank one, so the friend is still listed.
                    imlFriends.Images.Add(New Bitmap(iw, ih))
                    cLogger.errLog(DirName, ex.StackTrace)
                End Try
                'イメージを表示する
                lsvFriends.Items.Add(rows(i)(0).ToString(), i)
            Next
        Catch ex As Exception
            ' An error outside the per-picture handler ends the loop, leaving the rows added so
            ' far in the list.
            cLogger.errLog(DirName, ex.StackTrace)
        End Try

    End Sub

    'Streamリストの取得
    Private Sub GetStreamList()
        If String.IsNullOrEmpty(token) Then
            MsgBox("認証設定がありません。" & vbCrLf & "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "認証設定なし")
            Exit Sub
        End If

        'Graph API2の読込（Query言語）
        Dim fql As String


        ' Posts come from users the signed-in user follows; post_id is selected but not copied
        ' into the table.
        fql = String.Format("SELECT created_time,actor_id,message,post_id FROM stream WHERE source_id IN(SELECT target_id FROM connection WHERE source_id={0} AND is_following=1 AND target_type='USER')", "me()")
        Dim cli As FacebookClient = New FacebookClient(token)

        Try
            Dim rows As IList(Of Object) = DirectCast(cli.Query(fql), IList(Of Object))
            Dim dt As DataTable
            Dim drT As DataRow
            dt = New DataTable
            dt.Columns.Add(New DataColumn("created_time", GetType(String)))
            dt.Columns.Add(New DataColumn("actor_id", GetType(String)))
            dt.Columns.Add(New DataColumn("message", GetType(String)))

            Try
                Dim i As Integer

                ' Values are copied as strings by position, and a Nothing field throws on
                ' ToString. Because DataSource is assigned only after the loop, the grid then
                ' keeps its previous contents.
                For i = 0 To rows.Count() - 1
                    drT = dt.NewRow()
                    drT(0) = rows(i)(0).ToString
                    drT(1) = rows(i)(1).ToString
                    drT(2) = rows(i)(2).ToString
                    dt.Rows.Add(drT)
                Next
                dgvWall.DataSource = dt
                dgvWall.AlternatingRowsDefaultCellStyle.BackColor = Color.SkyBlue
            Catch ex As Exception
                MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
                cLogger.errLog(DirName, ex.StackTrace)
            End Try
        Catch ex As Exception
            ' Query errors land here, before the grid is touched.
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
            cLogger.errLog(DirName, ex.StackTrace)
        End Try
    End Sub

End Class
