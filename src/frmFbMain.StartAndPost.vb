' Startup, shutdown and posting logic of the main Facebook form. On load, StartUpCheck picks the
' settings folder (DirName) from the command line. MergeXML then folds any stray B_SNS settings
' and template files from four well-known folders into the copy under the startup folder. After
' that the form logs in and restores the saved tab, page and template choices from a per-machine,
' per-user ini file, which FormClosing writes back. The post buttons send text or a picture with
' the shared frmFbMain.token, and they send to frmFbMain.targetId when one is set.
Imports System.IO
Imports System.Net
Imports Facebook

Partial Public Class frmFbMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 全ての行の画像を取得します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetWallImages()
        ' picUrl is declared once for the whole loop, so it holds the previous row's URL until a
        ' row with a query result overwrites it.
        Dim picUrl As String = String.Empty '結果を取得する
        Try
            ' Each row's column 1 value is put straight into the FQL as a uid, and each row gets
            ' its own client and query, so N rows cost N requests plus N image downloads.
            For idx = 0 To dgvWall.Rows.Count - 1

                Dim _MyQuery As String
                _MyQuery = String.Format("SELECT name,pic FROM user WHERE uid = {0}", Me.dgvWall.Rows(idx).Cells(1).Value)


                Dim _Client As New FacebookClient(frmFbMain.token)
                Dim _Query As IList(Of Object) = _Client.Query(_MyQuery)

                ' Rows whose query returns nothing keep their current image and name cells.
                If _Query.Count > 0 Then
                    ' Fields are read by position, with index 1 paired with pic and 0 with name,
                    ' in the order the SELECT lists them.
                    picUrl = _Query(0)(1).ToString.Trim

                    ' The grid gets a copy, so the client, the stream and the picture read from it
                    ' are released here, on an error too.
                    Using webClient As New System.Net.WebClient(), _str As Stream = webClient.OpenRead(picUrl), _Bit As New Bitmap(_str)
                        ' The copy does not depend on the stream, which GDI+ needs open for the
                        ' life of a Bitmap loaded from it, so the Using block can close the stream
                        ' safely.
                        dgvWall("columnImage", idx).Value = New Bitmap(_Bit)
                    End Using
                    dgvWall("columnName", idx).Value = _Query(0)(0).ToString.Trim
                End If
            Next
        Catch ex As Exception
            ' One failure ends the whole loop, so rows after the failing one are left unfilled;
            ' only the stack trace is logged.
            Call errLog(DirName, ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' All three values go to the same file, e.g. machine HOST and user taro give DirName &amp;
    ''' "HOST-tarosns.ini" (no separator before "sns.ini"); frmFbMain_Load reads the same keys back.
    ''' </summary>
    Private Sub frmFbMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.PutIni("facebook", "selectIndex", Me.tbcPersonal.SelectedIndex, _
                    DirName & System.Environment.MachineName & "-" & _
                    System.Environment.UserName & "sns.ini")
            Me.PutIni("facebook", "selectfPage", Me.cmbFPages.SelectedIndex, _
                    DirName & System.Environment.MachineName & "-" & _
                    System.Environment.UserName & "sns.ini")
            ' The template name is only kept when the combo is shown, which happens only on a
            ' start with a data file; the load side applies the same condition.
            If cmbCTemplate.Visible Then
                Me.PutIni("facebook", "tempName", Me.cmbCTemplate.Text, _
                           DirName & System.Environment.MachineName & "-" & _
                           System.Environment.UserName & "sns.ini")
            End If

        Catch ex As Exception
            Call errLog(DirName, ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Merges the B_SNS folder under _path into the B_SNS folder under the startup folder, then
    ''' removes the source folder once both source files are gone.
    ''' </summary>
    Private Sub MergeXML(ByVal _path As String)

        Dim _BasicDirName As String
        Dim _keyDirName As String
        Dim lFlg As Boolean = False
        Dim aFlg As Boolean = False
        Try
            _BasicDirName = FilePathSet(Application.StartupPath)
            _keyDirName = FilePathSet(System.IO.Path.GetFullPath(_path))

            ' When both paths resolve to the startup folder, merging would read and delete the
            ' target's own files, so nothing is done.
            If _BasicDirName = _keyDirName Then Exit Sub

            If Not (IO.Directory.Exists(_keyDirName & "B_SNS")) Then Exit Sub

            If IO.File.Exists(_keyDirName & "B_SNS\BlogSettings.xml") Then
                Call MergeSettings(_keyDirName & "B_SNS\BlogSettings.xml", _BasicDirName & "B_SNS\BlogSettings.xml")
            End If

            If IO.File.Exists(_keyDirName & "B_SNS\snsTemplate.xml") Then
                Call MergeTemplates(_keyDirName & "B_SNS\snsTemplate.xml", _BasicDirName & "B_SNS\snsTemplate.xml")
            End If

            ' MergeSettings and MergeTemplates delete their source file once it is copied or
            ' written, so the folder is removed recursively only when neither file is left; if a
            ' write failed, the folder stays for the next run.
            If Not (IO.File.Exists(_keyDirName & "B_SNS\BlogSettings.xml")) And Not (IO.File.Exists(_keyDirName & "B_SNS\snsTemplate.xml")) Then
                Directory.Delete(_keyDirName & "B_SNS", True)
            End If

        Catch ex As Exception
            Call errLog(DirName, ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Appends the entries read from cPath to those read from aPath, renaming clashes, and deletes
    ''' cPath once the write succeeds and DeleteFlg is set.
    ''' </summary>
    Private Sub MergeSettings(ByVal cPath As String, ByVal aPath As String, Optional ByVal DeleteFlg As Boolean = True)

        Dim ToDatas As XMLDatablg()
        Dim FromDatas As XMLDatablg()
        Dim dat As XMLDatablg
        Dim MergeFlg As Boolean = True
        Dim NamePool As String = String.Empty
        Dim i, j As Integer

        ' Both reads sit outside the Try, so an exception from the reader goes up to MergeXML's
        ' handler and both files stay untouched.
        FromDatas = BlogXMLWrite.XMLReader(cPath)
        ToDatas = BlogXMLWrite.XMLReader(aPath)

        Try
            ' A source that yields no entries is simply deleted; the target is left as it is.
            If FromDatas Is Nothing Then
                File.Delete(cPath)
                Exit Sub
            End If

            ' With no target file yet, or one that yields no entries, the source is moved over whole
            ' and no renaming is needed. This check must stay ahead of the merge loop.
            If Not (System.IO.File.Exists(aPath)) Or ToDatas Is Nothing Then
                File.Copy(cPath, aPath, True)
                File.Delete(cPath)
                Exit Sub
            End If

            ' Renaming example: with "A" and "Aコピー(1)" already in ToDatas, an incoming "A" tries
            ' j=1 (taken), then j=2, and is stored as "Aコピー(2)". The suffix is always built on the
            ' original name in NamePool, so suffixes never pile up.
            For Each dat In FromDatas
                j = 0
                NamePool = dat.SettingName
                Do
                    MergeFlg = False
                    ' The scan covers entries appended earlier in this same loop, so two equal
                    ' names coming from the source also end up distinct.
                    For i = 0 To ToDatas.Length - 1
                        If dat.SettingName = ToDatas(i).SettingName Then MergeFlg = True
                    Next
                    If Not (MergeFlg) Then Exit Do
                    j = j + 1
                    dat.SettingName = NamePool & "コピー(" & j & ")"
                Loop
                ' ReDim with the old Length as the new upper bound adds exactly one slot, and the
                ' new entry goes in that last slot; the whole array is copied on each append.
                ReDim Preserve ToDatas(ToDatas.Length)
                ToDatas(ToDatas.Length - 1) = dat
            Next

            ' XMLWriter is not given aPath here. Both operands of And are evaluated, and cPath is
            ' removed only when the write reports True and DeleteFlg is set.
            If (BlogXMLWrite.XMLWriter(ToDatas) And DeleteFlg) Then File.Delete(cPath)

        Catch ex As Exception
            Call errLog(DirName, ex.StackTrace)
        Finally
            If Not (ToDatas Is Nothing) Then ToDatas = Nothing
            If Not (FromDatas Is Nothing) Then FromDatas = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same merge as MergeSettings, for template entries: same empty-source, missing-target and
    ''' renaming rules. Here it reads through BlogXMLWrite.TempReader and writes through
    ''' XMLData.TempWriter.
    ''' </summary>
    Private Sub MergeTemplates(ByVal cPath As String, ByVal aPath As String, Optional ByVal DeleteFlg As Boolean = True)

        Dim ToDatas As XMLTemplate()
        Dim FromDatas As XMLTemplate()
        Dim dat As XMLTemplate
        Dim MergeFlg As Boolean = True
        Dim NamePool As String = String.Empty
        Dim i, j As Integer

        FromDatas = BlogXMLWrite.TempReader(cPath)
        ToDatas = BlogXMLWrite.TempReader(aPath)

        Try
            If FromDatas Is Nothing Then
                File.Delete(cPath)
                Exit Sub
            End If

            ' With no target, or an unreadable one, the source file replaces the target whole,
            ' with no renaming.
            If Not (System.IO.File.Exists(aPath)) Or ToDatas Is Nothing Then
                File.Copy(cPath, aPath, True)
                File.Delete(cPath)
                Exit Sub
            End If

            ' Clashing SettingName values get the same "コピー(n)" suffix as in MergeSettings; n
            ' counts up from 1 until the name is free.
            For Each dat In FromDatas
                j = 0
                NamePool = dat.SettingName
                Do
                    MergeFlg = False
                    For i = 0 To ToDatas.Length - 1
                        If dat.SettingName = ToDatas(i).SettingName Then MergeFlg = True
                    Next
                    If Not (MergeFlg) Then Exit Do
                    j = j + 1
                    dat.SettingName = NamePool & "コピー(" & j & ")"
                Loop
                ReDim Preserve ToDatas(ToDatas.Length)
                ToDatas(ToDatas.Length - 1) = dat
            Next

            ' TempWriter gets no path either; the source is deleted only after it reports success
            ' and DeleteFlg is set.
            If (XMLData.TempWriter(ToDatas) And DeleteFlg) Then File.Delete(cPath)

        Catch ex As Exception
            Call errLog(DirName, ex.StackTrace)
        Finally
            If Not (ToDatas Is Nothing) Then ToDatas = Nothing
            If Not (FromDatas Is Nothing) Then FromDatas = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' ロード完了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmFbMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sIndex As Integer
        Dim eText As String
        ' DirName is normalised here, but StartUpCheck below may replace it with the B_SNS or SNS
        ' folder under the startup path.
        DirName = FilePathSet(DirName)

        ' After the first removal the later tabs shift down by one, so the second call removes the
        ' tab that was originally at index 5; the control must start with at least six tabs.
        Me.tbcPersonal.TabPages.RemoveAt(2)
        Me.tbcPersonal.TabPages.RemoveAt(4)
        Me.picPost.AllowDrop = True

        ' StartUpCheck runs outside the Try and sets DirName, so merging, logging and the ini
        ' paths below all use the folder it chose.
        StartUpCheck()
        Try

            ' Stray settings are collected from the current directory, the desktop, the system
            ' folder and the Start menu Programs folder, in that order. Name clashes are renamed
            ' in that order too.
            Call Me.MergeXML(System.IO.Path.GetFullPath("."))

            Call Me.MergeXML(System.IO.Path.GetFullPath( _
                                System.Environment.GetFolderPath( _
                                Environment.SpecialFolder.Desktop)))

            Call Me.MergeXML(System.Environment.GetFolderPath( _
                                Environment.SpecialFolder.System))

            Call Me.MergeXML(System.Environment.GetFolderPath( _
                                Environment.SpecialFolder.Programs))


            'ログインの認証
            facebookLogin()
            ' A non-numeric ini value makes Int32.Parse throw, and the jump to the handler skips
            ' the template, page list and page selection steps that follow.
            Me.tbcPersonal.SelectedIndex = _
                                Int32.Parse(Me.GetIni("facebook", "selectIndex", "0", _
                                            DirName & System.Environment.MachineName & "-" & _
                                            System.Environment.UserName & "sns.ini"))
            ' The template combo is shown only on a start with a data file, so the saved name is
            ' applied only then, and only when not empty.
            If cmbCTemplate.Visible Then
                eText = Me.GetIni("facebook", "tempName", "", _
                        DirName & System.Environment.MachineName & "-" & _
                        System.Environment.UserName & "sns.ini")
                If Not String.IsNullOrEmpty(eText) Then Me.cmbCTemplate.Text = eText
            End If

            ' The page list must be filled before the saved index is checked against its item
            ' count.
            Call fPagesCreate()
            sIndex = _
                                Int32.Parse(Me.GetIni("facebook", "selectfPage", "0", _
                                            DirName & System.Environment.MachineName & "-" & _
                                            System.Environment.UserName & "sns.ini"))

            ' Out-of-range or negative saved indexes fall back to 0; on an empty list that
            ' assignment throws and is caught below.
            If Me.cmbFPages.Items.Count > sIndex And sIndex >= 0 Then
                Me.cmbFPages.SelectedIndex = sIndex
            Else
                Me.cmbFPages.SelectedIndex = 0
            End If

            Call fPagesChg()

        Catch ex As Exception
            Call errLog(DirName, "[formload]" & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form for its two start modes. With no command line, templates are disabled and
    ''' DirName becomes an existing B_SNS or SNS folder. With a data file path, the file is loaded
    ''' and the facebook templates are listed.
    ''' </summary>
    Private Sub StartUpCheck()

        Dim eTemp As XMLTemplate()

        Try

            ' Command() is the command-line text after the program name; an empty one means the
            ' form was started without a data file.
            If String.IsNullOrEmpty(Command()) Then

                Me.btnTemplate.Enabled = False
                Me.lblAttention.Visible = True
                Me.lblTemp.Visible = False
                Me.cmbCTemplate.Visible = False

                ' With neither folder under the startup path, a message is shown and the form
                ' closes; when both exist, B_SNS is preferred.
                If Not (IO.Directory.Exists(FilePathSet(Application.StartupPath) & "B_SNS\")) _
                And Not (IO.Directory.Exists(FilePathSet(Application.StartupPath) & "SNS\")) Then

                    MsgBox("設定ディレクトリがありません。一度＠dreamから起動してください。", MsgBoxStyle.Exclamation, "設定ディレクトリがありません")
                    Me.Close()

                Else
                    If IO.Directory.Exists(FilePathSet(Application.StartupPath) & "B_SNS\") Then
                        DirName = FilePathSet(Application.StartupPath) & "B_SNS\"
                    ElseIf IO.Directory.Exists(FilePathSet(Application.StartupPath) & "SNS\") Then
                        DirName = FilePathSet(Application.StartupPath) & "SNS\"
                    End If

                End If

            Else

                Me.lblAttention.Visible = False
                Me.lblTemp.Visible = True

                If IO.File.Exists(Command) Then

                    ' Loads the items from the data file given on the command line into the
                    ' EachItems state used elsewhere in the form.
                    EachItems = clsDataCreate.StartUp(Command)
                    ' A file name starting with "B_" selects the B_SNS folder and any other name
                    ' selects SNS. A name shorter than two characters makes Substring throw, and
                    ' the outer handler logs it.
                    If IO.Path.GetFileName(Command).Substring(0, 2) = "B_" Then

                        DirName = FilePathSet(Application.StartupPath) & "B_SNS\"

                    Else
                        DirName = FilePathSet(Application.StartupPath) & "SNS\"
                    End If
                    ' The chosen folder is created when missing, so later ini and log writes have
                    ' a place to go.
                    If Not IO.Directory.Exists(DirName) Then
                        IO.Directory.CreateDirectory(DirName)
                    End If
                    Me.lblAttention.Text = ""

                    Me.cmbCTemplate.Visible = True
                    Me.cmbCTemplate.Items.Clear()
                    ' TempReader is called with no path here, unlike in MergeTemplates.
                    eTemp = XMLData.TempReader()

                    If Not (eTemp Is Nothing) AndAlso eTemp.Length > 0 Then
                        Try
                            For Each dat In eTemp
                                ' Only templates whose ServiceName is "facebook" are offered, and
                                ' the first one is selected when any exist.
                                If dat.ServiceName = "facebook" Then
                                    Me.cmbCTemplate.Items.Add(dat.SettingName)
                                End If
                            Next
                            If Me.cmbCTemplate.Items.Count > 0 Then
                                Me.cmbCTemplate.SelectedIndex = 0
                            End If
                        Catch ex As Exception
                            Call errLog(DirName, ex.StackTrace)
                        End Try
                    End If
                    eTemp = Nothing
                Else
                    MsgBox("ファイルが見つかりませんでした。" & vbCrLf & "再度＠dreamから起動してください。", MsgBoxStyle.Exclamation, "データファイルなし")
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            Call errLog(DirName, ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Posts the body text through the stream.publish method after checking that a token and text
    ''' are present. On success it clears the text box.
    ''' </summary>
    Private Sub btnPostSimple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPostSimple.Click
        Dim _fbClient As Facebook.FacebookClient
        Dim _dict As Dictionary(Of String, Object)
        Dim id As String
        Dim _Result As Object
        If String.IsNullOrEmpty(frmFbMain.token) Then
            MsgBox("認証設定がありません。" & vbCrLf & _
                    "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation, "認証設定なし")
            Exit Sub
        End If
        If String.IsNullOrEmpty(Me.txtHonbun.Text) Then
            MsgBox("本文が入っていません。", MsgBoxStyle.Exclamation, "本文未入力")
            Exit Sub
        End If
        Try
            _fbClient = New Facebook.FacebookClient(frmFbMain.token)

            ' With a targetId set, the post goes to that target; otherwise no target_id is sent.
            If Not (String.IsNullOrEmpty(frmFbMain.targetId)) Then
                _dict = New Dictionary(Of String, Object) From {{"method", "stream.publish"}, {"message", Me.txtHonbun.Text}, {"target_id", frmFbMain.targetId}}
            Else
                _dict = New Dictionary(Of String, Object) From {{"method", "stream.publish"}, {"message", Me.txtHonbun.Text}}
            End If

            _Result = _fbClient.Post(_dict)
            id = DirectCast(_Result, String)

            MsgBox("投稿完了しました", MsgBoxStyle.Information, "投稿完了")
            Me.txtHonbun.Text = ""

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            Call errLog(DirName, ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Uploads the chosen image with its caption. Page targets are handed to fPagePostPic; other
    ''' posts use a single photos.upload call.
    ''' </summary>
    Private Sub btnPicPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPicPost.Click
        Dim mdObj As Facebook.FacebookMediaObject

        Dim _fbClient As Facebook.FacebookClient
        Dim _dict As Dictionary(Of String, Object)
        Dim id As Object
        Dim _Result As Object
        If String.IsNullOrEmpty(frmFbMain.token) Then
            MsgBox("認証設定がありません。" & vbCrLf & _
                    "ログインボタンを押して認証してください。", MsgBoxStyle.Exclamation, "認証設定なし")
            Exit Sub
        End If
        If String.IsNullOrEmpty(Me.txtPicComment.Text) Then
            MsgBox("本文が入っていません。", MsgBoxStyle.Exclamation, "本文未入力")
            Exit Sub
        End If
        If String.IsNullOrEmpty(Me.txtSansho.Text) Then
            MsgBox("画像が選択されていません。", MsgBoxStyle.Exclamation, "画像がありません")
            Exit Sub
        End If

        ' Page posting needs album handling, so it is done entirely by fPagePostPic and this
        ' handler returns.
        If Not String.IsNullOrEmpty(targetId) Then
            Call fPagePostPic()
            Exit Sub
        End If


        ' The content type comes only from the file extension; any other extension leaves
        ' ContentType unset. "x.tiff" does not end with ".tif", so the .tiff branch is still
        ' reached.
        mdObj = New Facebook.FacebookMediaObject()
        With mdObj
            .FileName = IO.Path.GetFileName(txtSansho.Text)
            If Me.txtSansho.Text.ToLower.EndsWith(".jpg") Then
                .ContentType = "image/jpg"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".jpeg") Then
                .ContentType = "image/jpeg"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".bmp") Then
                .ContentType = "image/bmp"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".gif") Then
                .ContentType = "image/gif"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".png") Then
                .ContentType = "image/png"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".tif") Then
                .ContentType = "image/tif"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".tiff") Then
                .ContentType = "image/tiff"
            End If
        End With

        Try
            ' The file is read inside the Try, so a missing or locked file is reported through the
            ' error message box.
            mdObj.SetValue(System.IO.File.ReadAllBytes(txtSansho.Text))
            _fbClient = New Facebook.FacebookClient(frmFbMain.token)

            _dict = New Dictionary(Of String, Object) From _
                    {{"method", "facebook.photos.upload"}, {"caption", Me.txtPicComment.Text}, {"source", mdObj}}

            _Result = _fbClient.Post(_dict)
            ' pid is read late-bound from the response, so a response without it raises an error
            ' here and shows the error box, even after the upload call returned.
            id = _Result.pid

            MsgBox("画像投稿が完了しました", MsgBoxStyle.Information, "投稿完了")
            Me.txtSansho.Text = ""
            Me.txtPicComment.Text = ""
            Me.picPost.Image = Nothing

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            Call errLog(DirName, ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Uploads the image to the target's page. If the album chosen in cmbAlbum has no number, a
    ''' "Wall Photos" album is created first and the upload goes into it.
    ''' </summary>
    Private Sub fPagePostPic()
        Dim mdObj As Facebook.FacebookMediaObject

        Dim _fbClient As Facebook.FacebookClient
        Dim _c As Dictionary(Of String, Object)
        Dim uploadParams As Object
        Dim _Result As Object

        Dim albumItem As ListItem

        mdObj = New Facebook.FacebookMediaObject
        With mdObj
            .FileName = IO.Path.GetFileName(Me.txtSansho.Text)
            If Me.txtSansho.Text.ToLower.EndsWith(".jpg") Then
                .ContentType = "image/jpg"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".jpeg") Then
                .ContentType = "image/jpeg"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".bmp") Then
                .ContentType = "image/bmp"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".gif") Then
                .ContentType = "image/gif"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".png") Then
                .ContentType = "image/png"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".tif") Then
                .ContentType = "image/tif"
            ElseIf Me.txtSansho.Text.ToLower.EndsWith(".tiff") Then
                .ContentType = "image/tiff"
            End If

        End With

        Try
            mdObj.SetValue(System.IO.File.ReadAllBytes(Me.txtSansho.Text))

            'まず既存、無ければ新規アルバムを取得
            _fbClient = New Facebook.FacebookClient(frmFbMain.token)

            ' A SelectedIndex of -1 or an item that is not a ListItem raises an exception, which
            ' is caught below before anything is sent.
            albumItem = cmbAlbum.Items(cmbAlbum.SelectedIndex)
            If Not String.IsNullOrEmpty(albumItem.Number) Then
                ' CLng(targetId) throws for a non-numeric targetId, and the handler below catches
                ' it.
                uploadParams = New Dictionary(Of String, Object) From _
                    {{"method", "facebook.photos.upload"}, _
                     {"caption", Me.txtPicComment.Text}, _
                     {"source", mdObj}, _
                    {"aid", CType(cmbAlbum.Items(cmbAlbum.SelectedIndex), ListItem).Number.ToString}, _
                    {"uid", CLng(frmFbMain.targetId)}}


                _fbClient.Post(uploadParams)

            Else
                ' A new album is created for the target on each upload made while the selected
                ' item has no number.
                _c = New Dictionary(Of String, Object) From _
                    {{"method", "photos.createAlbum"}, {"name", "Wall Photos"}, {"uid", CLng(frmFbMain.targetId)}}

                _Result = _fbClient.Post(_c)


                ' The first element of the create-album response is taken as the new album's id
                ' for this upload.
                _c = New Dictionary(Of String, Object) From _
                    {{"method", "facebook.photos.upload"}, _
                    {"caption", Me.txtPicComment.Text}, _
                     {"source", mdObj}, _
                    {"uid", CLng(frmFbMain.targetId)}, _
                    {"aid", CStr(_Result(0))}}

                _Result = _fbClient.Post(_c)

            End If


            ' Both branches end here on success, clearing the path, caption and preview just as
            ' btnPicPost_Click does.
            MsgBox("画像投稿が完了しました", MsgBoxStyle.Information, "投稿完了")
            Me.txtSansho.Text = ""
            Me.txtPicComment.Text = ""
            Me.picPost.Image = Nothing


        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            Call errLog(DirName, ex.StackTrace)
            Exit Sub
        End Try

    End Sub

End Class
