' Handles the per-tab work of the main form: it lists uploadable albums for the current target,
' loads a picture to post, posts notes and links through the Facebook SDK, and moves between
' profiles. It also fills the post boxes from saved templates. The shared fields token, targetId,
' gUid and EachItems carry the login, the target, the profile and the placeholder values between
' these handlers. Choosing a template runs ChengeTemp, which uses the current tab index to pick
' PostSimple, PostPic or PostLink. Each of those reads the XML templates and turns one into text
' with CreateHonbun. The TextChanged handlers then count that text against the 420-character limit
' and turn the post buttons on or off.
Imports Facebook
Imports System.IO
Imports System.Dynamic


Partial Public Class frmFbMain
    Inherits System.Windows.Forms.Form

    '＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
    Private Sub albumList()
        ' Without a token nothing is queried and the album combo keeps what it had; with a token
        ' but no target, the combo and label are reset instead.
        If String.IsNullOrEmpty(token) Then
            Exit Sub
        End If
        If String.IsNullOrEmpty(targetId) Then
            cmbAlbum.Items.Clear()
            lblAlbum.Text = ""
        Else
            Try

                Dim strquery As String = String.Empty
                ' The FQL query returns columns read back by position: 0 is the album id, 1 the
                ' can_upload flag, 2 the name.
                strquery = "SELECT aid,can_upload,name FROM album WHERE owner=" & targetId
                Dim fb As New FacebookClient(token)
                Dim queryResultList As IList(Of Object) = fb.Query(strquery)
                ' Clearing comes after Query, so if the query throws, the previous album list
                ' stays in place.
                cmbAlbum.Items.Clear()
                If queryResultList.Count > 0 Then
                    For i As Integer = 0 To queryResultList.Count - 1
                        ' Only albums whose upload flag is True are added, each as a ListItem
                        ' built from its name, its id and False.
                        If queryResultList(i)(1) = True Then
                            cmbAlbum.Items.Add(New ListItem(queryResultList(i)(2), queryResultList(i)(0), False))
                        End If
                    Next
                End If
                ' With no page selected this is an empty entry, which counts as an administered page.
                Dim tmpList As ListItem = CType(cmbFPages.SelectedItem, ListItem)
                ' FanFlag picks one of two button and label states. When it is set, album creation
                ' is disabled and posting is enabled only if at least one uploadable album was
                ' found. Otherwise both buttons are enabled.
                If tmpList.FanFlag Then
                    'イイネページはアルバムを作成できない
                    btnCreateAlbum.Enabled = False
                    'アルバムを作成できない場合はアプリケーションで作成されているアルバムのみ投稿可能
                    If cmbAlbum.Items.Count = 0 Then
                        btnPicPost.Enabled = False
                        lblAlbum.Text = "投稿できるアルバムがありません！"
                    Else
                        btnPicPost.Enabled = True
                        lblAlbum.Text = "アルバムを作成できません！"
                    End If
                Else
                    btnCreateAlbum.Enabled = True
                    If cmbAlbum.Items.Count = 0 Then
                        btnPicPost.Enabled = True
                        lblAlbum.Text = "投稿できるアルバムがありません！"
                    Else
                        btnPicPost.Enabled = True
                        lblAlbum.Text = "アルバムを選択して投稿してください"
                        ' The first album is preselected only in this branch; in the FanFlag
                        ' branch no album is selected.
                        cmbAlbum.SelectedIndex = 0
                    End If
                End If
            Catch ex As Exception
                ' The user sees the message while errLog records the stack trace under DirName,
                ' the same pattern as the other handlers here.
                MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
                errLog(DirName, ex.StackTrace)
            End Try
        End If
    End Sub

#Region "pictureTab"
    Private Sub btnSansho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansho.Click
        Dim ofd As New OpenFileDialog

        ' The dialog reopens at the folder and name last used in txtSansho, or starts in My
        ' Pictures when the box is empty.
        If Not String.IsNullOrEmpty(txtSansho.Text) Then
            ofd.FileName = IO.Path.GetFileName(txtSansho.Text)
            ofd.InitialDirectory = IO.Path.GetDirectoryName(txtSansho.Text)
        Else
            ofd.FileName = ""
            ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        End If
        ' Each filter entry is a description and a pattern joined by a bar; FilterIndex is
        ' 1-based, so 1 selects the JPEG entry.
        ofd.Filter = "画像ファイル(*.jpg;*.jpeg)|*.jpg;*.jpeg|" & _
        "画像ファイル(*.bmp)|*.bmp|" & _
        "画像ファイル(*.gif)|*.gif|" & _
        "画像ファイル(*.png)|*.png|" & _
        "画像ファイル(*.tif;*.tiff)|*.tif;*.tiff"
        '「ファイルの種類」で最初に選択されるようにする
        ofd.FilterIndex = 1
        'タイトルを設定する
        ofd.Title = "開くファイルを選択してください"
        'ダイアログボックスを閉じる前に現在のディレクトリを復元するようにする
        ofd.RestoreDirectory = True
        '存在しないファイルの名前を指定されたとき警告を表示する
        'デフォルトでTrueなので指定する必要はない
        ofd.CheckFileExists = True
        '存在しないパスが指定されたとき警告を表示する
        'デフォルトでTrueなので指定する必要はない
        ofd.CheckPathExists = True

        'ダイアログを表示する
        If ofd.ShowDialog() = DialogResult.OK Then
            'OKボタンがクリックされたとき、選択されたファイル名を表示する
            txtSansho.Text = ofd.FileName
            ' Zoom scales the picture to fit the box while keeping its aspect ratio.
            picPost.SizeMode = PictureBoxSizeMode.Zoom
            ' Image.FromFile keeps the file open for as long as the Image object lives, so the
            ' picture shown before is freed once the new one is in place.
            Dim oldImage As Image = picPost.Image
            picPost.Image = System.Drawing.Image.FromFile(ofd.FileName)
            If oldImage IsNot Nothing Then oldImage.Dispose()
        End If
    End Sub

    Private Sub picPost_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles picPost.DragDrop
        ' Only the first dropped path is used; DragEnter has already refused the drop unless that
        ' path has an image extension.
        txtSansho.Text = e.Data.GetData(DataFormats.FileDrop)(0)
        picPost.SizeMode = PictureBoxSizeMode.Zoom
        Dim oldImage As Image = picPost.Image
        picPost.Image = System.Drawing.Image.FromFile(e.Data.GetData(DataFormats.FileDrop)(0))
        ' Disposing only after the new image is assigned keeps the box from ever holding a
        ' disposed image.
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    Private Sub picPost_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles picPost.DragEnter
        'ファイルがドラッグされている場合、カーソル表示する
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only the first file's extension is checked, in lower case, so "Photo.JPG" becomes
            ' "photo.jpg" and is accepted. If several files are dragged, the drop is allowed as
            ' long as the first one is an image.
            Dim strTarget As String = e.Data.GetData(DataFormats.FileDrop)(0)
            ' The accepted extensions match the open dialog's filter list, so dragging and
            ' browsing accept the same files.
            If strTarget.ToLower.EndsWith(".jpg") Or _
                strTarget.ToLower.EndsWith(".jpeg") Or _
                strTarget.ToLower.EndsWith(".bmp") Or _
                strTarget.ToLower.EndsWith(".gif") Or _
                strTarget.ToLower.EndsWith(".png") Or _
                strTarget.ToLower.EndsWith(".tif") Or _
                strTarget.ToLower.EndsWith(".tiff") Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = _
                DragDropEffects.None
        End If
    End Sub
#End Region

#Region "NoteTab"
    Private Sub btnNotePost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNotePost.Click
        ' Checks run in order: login, body, title. The first one that fails shows its message and
        ' nothing is posted.
        If String.IsNullOrEmpty(token) Then
            MsgBox("認証設定がありません。" & vbCrLf & _
                   "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation, "認証設定なし")
            Exit Sub
        End If
        If String.IsNullOrEmpty(txtNoteHonbun.Text) Then
            MsgBox("本文が入っていません。", MsgBoxStyle.Exclamation, "本文未入力")
            Exit Sub
        End If
        If String.IsNullOrEmpty(txtNoteTitle.Text) Then
            MsgBox("タイトルを入力してください。", MsgBoxStyle.Exclamation, "タイトル未入力")
            Exit Sub
        End If
        Try
            Dim fb As New FacebookClient(token)
            ' Parameters is typed Object, so method, title and content are set through late
            ' binding on the ExpandoObject; method names the API call and the other two are its
            ' arguments.
            Dim Parameters As Object = New ExpandoObject()
            Parameters.method = "facebook.notes.create"
            Parameters.title = txtNoteTitle.Text
            Parameters.content = txtNoteHonbun.Text
            fb.Post(Parameters)
            MsgBox("ノート投稿が完了しました", MsgBoxStyle.Information, "投稿完了")
            ' The fields are cleared only after Post returns without an exception, so a failed
            ' post keeps the text for another try.
            txtNoteTitle.Text = ""
            txtNoteHonbun.Text = ""

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            errLog(DirName, ex.StackTrace)
        End Try
    End Sub
#End Region

#Region "LinkTab"
    Private Sub btnLinkPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLinkPost.Click
        If String.IsNullOrEmpty(token) Then
            MsgBox("認証設定がありません。" & vbCrLf & _
                   "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation, "認証設定なし")
            Exit Sub
        End If
        If String.IsNullOrEmpty(txtLinkShosai.Text) Then
            MsgBox("本文が入っていません。", MsgBoxStyle.Exclamation, "本文未入力")
            Exit Sub
        End If
        If String.IsNullOrEmpty(txtLink.Text) Then
            MsgBox("リンクが設定されていません。", MsgBoxStyle.Exclamation, "リンク設定なし")
            Exit Sub
        End If
        Try
            Dim fb As New FacebookClient(token)
            Dim parameters As Dictionary(Of String, Object)
            ' With a target set, uid is added so the link is posted for that target; with none,
            ' the request carries no uid.
            If Not String.IsNullOrEmpty(targetId) Then
                parameters = New Dictionary(Of String, Object)() From { _
                {"method", "links.post"},
                {"url", txtLink.Text},
                {"comment", txtLinkShosai.Text},
                {"uid", targetId}
                }
            Else
                parameters = New Dictionary(Of String, Object)() From { _
                {"method", "links.post"},
                {"url", txtLink.Text},
                {"comment", txtLinkShosai.Text}
                }
            End If
            fb.Post(parameters)

            MsgBox("リンク投稿が完了しました", MsgBoxStyle.Information, "投稿完了")
            ' As with notes, the inputs are cleared only after a successful post.
            txtLink.Text = ""
            txtLinkShosai.Text = ""

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            errLog(DirName, ex.StackTrace)
        End Try

    End Sub
#End Region

#Region "プロフィール"
    Private Sub llbProfile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbProfile.LinkClicked
        ' The profile's info page for gUid opens in the default browser through Process.Start.
        Dim strURL As String = "http://www.facebook.com/profile.php?id=" & gUid & "&sk=info"
        Process.Start(strURL)
    End Sub

    Private Sub lsvFriends_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvFriends.DoubleClick
        If String.IsNullOrEmpty(token) Then
            MsgBox("認証設定がありません。" & vbCrLf & _
                   "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation, "認証設定なし")
            Exit Sub
        End If
        Try
            ' A friend's uid is found by display name among the user's friends. Backslashes are
            ' doubled before quotes are escaped, so a quote's new backslash is not doubled again:
            ' O'Neil becomes O\'Neil. With nothing selected, SelectedItems(0) throws and the error
            ' is only logged.
            Dim SltSQL As String = String.Format("SELECT uid FROM user where name = '{0}' and uid IN (SELECT uid2 FROM friend WHERE uid1=me())", lsvFriends.SelectedItems(0).Text.Replace("\", "\\").Replace("'", "\'"))
            Dim fb As New FacebookClient(token)
            Dim queryResultList As IList(Of Object) = fb.Query(SltSQL)
            ' Takes the first row, so friends with the same name resolve to whichever row comes
            ' first. An empty result throws here; it is only logged, and the tab stays as it is.
            gUid = queryResultList(0)(0)
            tbcPersonal.SelectedIndex = 0
        Catch ex As Exception
            errLog(DirName, ex.StackTrace)
        End Try
    End Sub

    Private Sub btnMyPersonal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMyPersonal.Click
        ' gUid is set to the FQL expression me(), the same one the friend query uses for the
        ' logged-in user, before GetPersonalInfo runs.
        gUid = "me()"
        GetPersonalInfo()
    End Sub
#End Region

#Region "テンプレート選択Form実行"

    Private Sub btnTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplate.Click

        ' Each entry pairs a label with an HTML snippet; the collection is handed to frmTemplate
        ' as Tags together with EachItems.
        Dim Tag As New Specialized.NameValueCollection
        Tag.Add("強調表示", "<strong>test</strong>")
        Tag.Add("箇条書き", "<ul>" & vbCrLf & "<li>test</li>" & vbCrLf & "</ul>")
        Tag.Add("箇条書き(行頭数字)", "<ol>" & vbCrLf & "<li>test</li>" & vbCrLf & "</ol>")
        Tag.Add("引用", "<blockquote>test</blockquote>")
        Tag.Add("画像表示", "<img class=" & ControlChars.Quote & "photo_img img" & ControlChars.Quote & " src=test alt=" & ControlChars.Quote & ControlChars.Quote & " />")
        ' The selection is saved before the dialog because the combo is cleared and refilled
        ' afterwards.
        Dim SelectedIndex As Integer = cmbCTemplate.SelectedIndex
        With frmTemplate
            .Items = EachItems
            .Tags = Tag
            .ServiceName = "facebook"
            .SelectedIndex = SelectedIndex
            .ShowDialog()
        End With
        ' This runs while the combo still shows the old template name, so the current tab is
        ' refilled from the edited template before the list is rebuilt.
        ChengeTemp()
        cmbCTemplate.Items.Clear()
        ' Only templates whose ServiceName is facebook are listed; if TempReader returns Nothing
        ' the combo stays empty.
        Dim Rtemp As XMLTemplate() = XMLData.TempReader
        If Not Rtemp Is Nothing Then
            Try
                For Each item In Rtemp
                    If item.ServiceName = "facebook" Then
                        cmbCTemplate.Items.Add(item.SettingName)
                    End If
                Next
            Catch ex As Exception
                errLog(DirName, ex.StackTrace)
            End Try
            If cmbCTemplate.Items.Count > 0 Then
                ' The saved index is restored only if it still exists after the templates were
                ' re-read. With 3 templates and a saved index of 5, or a saved index of -1, the
                ' first template is used.
                ' After Clear the index is -1, so either assignment raises SelectedIndexChanged
                ' and reapplies the template through ChengeTemp.
                If cmbCTemplate.Items.Count - 1 < SelectedIndex OrElse SelectedIndex <= -1 Then
                    cmbCTemplate.SelectedIndex = 0
                Else
                    cmbCTemplate.SelectedIndex = SelectedIndex
                End If
            End If
        End If
        Rtemp = Nothing
    End Sub
#End Region

#Region "テンプレート切り替え"

    Private Sub PostSimple()
        ' Nothing happens while the template combo is hidden. The first facebook template whose
        ' name matches the combo text is used; if none matches, strTemp stays empty and the body
        ' is replaced with an empty string.
        If Not cmbCTemplate.Visible Then Exit Sub
        Try
            Dim Rtemp As XMLTemplate() = XMLData.TempReader
            If Not Rtemp Is Nothing Then
                Dim strTemp As String = ""
                For Each item In Rtemp
                    If item.ServiceName = "facebook" And _
                        item.SettingName = cmbCTemplate.Text Then
                        strTemp = item.Tempcontent
                        Exit For
                    End If
                Next
                txtHonbun.Text = CreateHonbun(strTemp)
            End If

        Catch ex As Exception
            errLog(DirName, ex.StackTrace)
        End Try
    End Sub

    Private Sub PostPic()
        ' Hiding the combo also hides the picture list.
        If Not cmbCTemplate.Visible Then
            lstPictures.Visible = False
            Exit Sub
        End If
        Try
            lstPictures.Items.Clear()
            ' Only EachItems entries whose value is a path to an existing file are listed, shown
            ' by their key.
            For i = 0 To EachItems.Count - 1
                If File.Exists(EachItems.Item(i)) Then
                    lstPictures.Items.Add(EachItems.Keys(i))
                End If
            Next
            If lstPictures.Items.Count = 0 Then
                lstPictures.Visible = False
            Else
                ' The list was just cleared, so this index change always raises
                ' lstPictures_SelectedIndexChanged, which loads that picture into picPost.
                lstPictures.SelectedIndex = 0
            End If
            Dim Rtemp As XMLTemplate() = XMLData.TempReader
            If Not Rtemp Is Nothing Then
                Dim strTemp As String = ""
                ' This loop has no Exit For, unlike PostSimple and PostLink, so when several
                ' facebook templates share a name the last one wins.
                For Each item In Rtemp
                    If item.ServiceName = "facebook" And _
                        item.SettingName = cmbCTemplate.Text Then
                        strTemp = item.Tempcontent
                    End If
                Next
                txtPicComment.Text = CreateHonbun(strTemp)
            End If

        Catch ex As Exception
            errLog(DirName, ex.StackTrace)
        End Try
    End Sub

    Private Sub PostLink()
        If Not cmbCTemplate.Visible Then Exit Sub
        Try
            Dim Rtemp As XMLTemplate() = XMLData.TempReader
            If Not Rtemp Is Nothing Then
                Dim strTemp As String = ""
                For Each item In Rtemp
                    If item.ServiceName = "facebook" And _
                        item.SettingName = cmbCTemplate.Text Then
                        strTemp = item.Tempcontent
                        Exit For
                    End If
                Next
                txtLinkShosai.Text = CreateHonbun(strTemp)

                ' The value of the first EachItems entry with the key "URL" becomes the link; if
                ' there is none, txtLink keeps its text.
                For i = 0 To EachItems.Count - 1
                    If EachItems.Keys(i) = "URL" Then
                        txtLink.Text = EachItems.Item(i)
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            errLog(DirName, ex.StackTrace)
        End Try
    End Sub

    '静的タグを文字列に付加する
    Private Function CreateHonbun(ByVal template As String) As String
        For i = 0 To EachItems.Count - 1
            template = template.Replace("[[ %" & EachItems.Keys(i) & "% ]]", _
                                       EachItems.Item(i))
        Next
        ' Removing CR first and then turning every LF into CRLF makes "a\r\nb" and "a\nb" both
        ' come out as "a\r\nb", the form the TextBox shows as line breaks.
        Return Replace(Replace(template, vbCr, ""), vbLf, vbCrLf)
    End Function

    Private Sub cmbCTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCTemplate.SelectedIndexChanged
        ' Each template change refills the tab that is open at that moment.
        ChengeTemp()
    End Sub

    Private Sub ChengeTemp()
        ' Only tabs 2, 3 and 4 receive template text; indexes 0, 1 and 6 fall into empty branches,
        ' and any other index matches nothing.
        If tbcPersonal.SelectedIndex = 0 Then
            'いまのところ無し
        ElseIf tbcPersonal.SelectedIndex = 1 Then
            'いまのところ無し
        ElseIf tbcPersonal.SelectedIndex = 2 Then
            PostSimple()
        ElseIf tbcPersonal.SelectedIndex = 3 Then
            PostPic()
        ElseIf tbcPersonal.SelectedIndex = 4 Then
            PostLink()
        ElseIf tbcPersonal.SelectedIndex = 6 Then
        End If

    End Sub

    Private Sub lstPictures_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPictures.SelectedIndexChanged
        ' The first EachItems entry whose key equals the selected text supplies the file that is
        ' shown and the path copied into txtSansho.
        For i = 0 To EachItems.Count - 1
            If EachItems.Keys(i) = CStr(lstPictures.SelectedItem) Then
                picPost.SizeMode = PictureBoxSizeMode.Zoom
                Dim oldImage As Image = picPost.Image
                picPost.Image = System.Drawing.Image.FromFile(EachItems.Item(i))
                If oldImage IsNot Nothing Then oldImage.Dispose()
                txtSansho.Text = EachItems.Item(i)
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "文字数制限 420文字"
    Private Sub txtHonbun_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHonbun.TextChanged
        ' The limit is 420 and inclusive: 420 characters still allow posting, 421 turn the counter
        ' red and disable the button. Length counts UTF-16 units, so each CRLF line break counts
        ' as 2.
        lblSimp.Text = txtHonbun.Text.Length & " / 420"
        If txtHonbun.Text.Length > 420 Then
            lblSimp.ForeColor = Color.Red
            btnPostSimple.Enabled = False
        Else
            lblSimp.ForeColor = Color.Black
            btnPostSimple.Enabled = True
        End If
    End Sub

    Private Sub txtPicComment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPicComment.TextChanged
        ' This enables btnPicPost whenever the comment is 420 characters or fewer, overriding any
        ' state albumList set earlier.
        lblPicPost.Text = txtPicComment.Text.Length & " / 420"
        If txtPicComment.Text.Length > 420 Then
            lblPicPost.ForeColor = Color.Red
            btnPicPost.Enabled = False
        Else
            lblPicPost.ForeColor = Color.Black
            btnPicPost.Enabled = True
        End If
    End Sub

    Private Sub txtLinkShosai_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLinkShosai.TextChanged
        ' Same 420-character rule, applied to the link comment and btnLinkPost.
        lblLinkPost.Text = txtLinkShosai.Text.Length & " / 420"
        If txtLinkShosai.Text.Length > 420 Then
            lblLinkPost.ForeColor = Color.Red
            btnLinkPost.Enabled = False
        Else
            lblLinkPost.ForeColor = Color.Black
            btnLinkPost.Enabled = True
        End If
    End Sub

    Private Sub txtNoteHonbun_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNoteHonbun.TextChanged
        ' Same 420-character rule, applied to the note body and btnNotePost; the note title is not
        ' counted.
        lblNotePost.Text = txtNoteHonbun.Text.Length & " / 420"
        If txtNoteHonbun.Text.Length > 420 Then
            lblNotePost.ForeColor = Color.Red
            btnNotePost.Enabled = False
        Else
            lblNotePost.ForeColor = Color.Black
            btnNotePost.Enabled = True
        End If
    End Sub


#End Region

#Region "タブクリア"

    Private Sub btnLinkClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLinkClear.Click
        ' An empty box needs no confirmation. Only the comment is cleared; the URL box keeps its
        ' value.
        If String.IsNullOrEmpty(txtLinkShosai.Text) Then
            Exit Sub
        End If

        If MsgBox("クリアします。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "クリアします") = MsgBoxResult.Yes Then
            txtLinkShosai.Text = ""
        End If
    End Sub

    Private Sub btnNoteClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNoteClear.Click
        ' Only the note body is cleared; the title stays.
        If String.IsNullOrEmpty(txtNoteHonbun.Text) Then
            Exit Sub
        End If

        If MsgBox("クリアします。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "クリアします") = MsgBoxResult.Yes Then
            txtNoteHonbun.Text = ""
        End If
    End Sub

    Private Sub btnPicClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPicClear.Click
        ' Only the picture comment is cleared; the chosen file and preview stay.
        If String.IsNullOrEmpty(txtPicComment.Text) Then
            Exit Sub
        End If

        If MsgBox("クリアします。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "クリアします") = MsgBoxResult.Yes Then
            txtPicComment.Text = ""
        End If
    End Sub

    Private Sub btnPostClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPostClear.Click
        ' Only the simple post body is cleared, after a Yes/No confirmation.
        If String.IsNullOrEmpty(txtHonbun.Text) Then
            Exit Sub
        End If

        If MsgBox("クリアします。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "クリアします") = MsgBoxResult.Yes Then
            txtHonbun.Text = ""
        End If
    End Sub

#End Region

#Region "ini書込み"

    Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        Dim res As String
        ' The Windows API fills this 255-character buffer with the value and a terminating null
        ' character; Left keeps everything before the first null. For a value of "abc", the buffer
        ' starts "abc" plus a null and the result is "abc". The capacity passed is Len(res), 255.
        res = Space(255)
        GetPrivateProfileString(ApName, KeyName, Defaults, res, Len(res), Filename)
        Return Microsoft.VisualBasic.Left(res, InStr(res, vbNullChar) - 1)
    End Function

    Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        ' Param is written under section ApName and key KeyName in Filename through the Windows
        ' profile-string API.
        WritePrivateProfileString(ApName, KeyName, Param, Filename)
    End Sub

#End Region

#Region "グループ/ページ設定"
    ''' <summary>
    ''' Without a token the choice dialog is not opened.
    ''' </summary>
    Private Sub btnGrSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If String.IsNullOrEmpty(token) Then
            MsgBox("認証設定がありません。" & vbCrLf & _
                   "ログインボタンから認証設定を行ってください。", MsgBoxStyle.Exclamation, "認証設定なし")
            Exit Sub
        End If

        Dim frmCh As New frmChoice

        Try
            With frmCh
                .ShowDialog()
            End With
            ' After the choice dialog, the page combo is built only if it is still empty. The
            ' entry whose Number equals targetId is then selected; the loop does not stop early,
            ' so the last match wins, and with no match the selection is left unchanged.
            If cmbFPages.Items.Count < 1 Then
                fPagesCreate()
            End If
            For i = 0 To cmbFPages.Items.Count - 1
                Dim tmpList As ListItem = CType(cmbFPages.Items(i), ListItem)
                If tmpList.Number = targetId Then
                    cmbFPages.SelectedIndex = i
                End If
            Next

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            errLog(DirName, ex.StackTrace)
        Finally

            ' A form shown with ShowDialog is not disposed when it closes, so Finally disposes it
            ' on both the success and the error path.
            If Not frmCh Is Nothing Then
                frmCh.Dispose()
                frmCh = Nothing
            End If
        End Try
    End Sub
#End Region

End Class
