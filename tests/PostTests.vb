Imports System.Collections.Specialized

''' <summary>
''' Status, picture and link posts, the templates in them, and the settings kept on closing.
''' </summary>
Public Class PostTests

    <Fact>
    Public Sub StatusPostReachesTheOwnWallOrTheChosenPage()
        ' Fresh clears targetId, so the first post goes to the own wall and the second, after the
        ' target is set, to page 200001.
        Fresh()
        Using form As New frmFbMain, dialogs As New Dialogs
            form.txtHonbun.Text = "週末は内覧会です"
            Click(form, "btnPostSimple_Click")
            frmFbMain.targetId = "200001"
            form.txtHonbun.Text = "新着物件のお知らせ"
            Click(form, "btnPostSimple_Click")

            ' A successful post clears the body, and each post opens one completion box.
            Assert.Equal("", form.txtHonbun.Text)
            Assert.Equal({"投稿完了", "投稿完了"}, dialogs.Titles)
        End Using
        ' The sample store already holds two stream rows, so only the rows after them belong to
        ' this test.
        Assert.Equal({"100001:週末は内覧会です", "200001:新着物件のお知らせ"},
                     Rows("stream").Skip(2).Select(Function(row) row("source_id") & ":" & row("message")))
    End Sub

    <Fact>
    Public Sub StatusPostRefusesAnEmptyBodyAndMoreThan420Characters()
        Fresh()
        Using form As New frmFbMain, dialogs As New Dialogs
            ' An empty body is refused with a warning box before anything is posted.
            Click(form, "btnPostSimple_Click")
            Assert.Equal({"本文未入力"}, dialogs.Titles)

            ' The button follows the body's length: 421 characters disable it and 420 enable it
            ' again, so 420 is the last allowed length.
            form.txtHonbun.Text = New String("あ"c, 421)
            Assert.False(form.btnPostSimple.Enabled)
            form.txtHonbun.Text = New String("あ"c, 420)
            Assert.True(form.btnPostSimple.Enabled)
        End Using
        ' The stream table still holds only the sample store's two rows, so neither refused post
        ' reached it.
        Assert.Equal(2, Rows("stream").Count)
    End Sub

    <Fact>
    Public Sub PicturePostUploadsToOwnPhotosAndToAPageAlbum()
        ' The picture is the page.png that Fresh copied next to the store file.
        Dim picture As String = Path.Combine(Path.GetDirectoryName(Fresh()), "page.png")
        Using form As New ShownMain(), dialogs As New Dialogs
            form.txtSansho.Text = picture
            form.txtPicComment.Text = "外観"
            Click(form, "btnPicPost_Click")

            ' After the list is built, choosing page 1 routes the second upload into that page's
            ' album, stored with aid 200001_901; the own-wall upload is stored with an empty aid.
            CallPrivate(form, "fPagesCreate")
            form.cmbFPages.SelectedIndex = 1
            form.txtSansho.Text = picture
            form.txtPicComment.Text = "内観"
            Click(form, "btnPicPost_Click")

            Assert.Equal({"投稿完了", "投稿完了"}, dialogs.Titles)
            ' A successful picture post clears the path box.
            Assert.Equal("", form.txtSansho.Text)
        End Using
        Assert.Equal({"100001::外観:page.png:image/png", "200001:200001_901:内観:page.png:image/png"},
                     Rows("photo").Select(Function(row) String.Join(":", row("owner"), row("aid"), row("caption"), row("file_name"), row("content_type"))))
        ' The stored size must equal the file's byte length, so the whole file was uploaded.
        Assert.Equal(New FileInfo(picture).Length, CLng(Rows("photo")(0)("size")))
    End Sub

    <Fact>
    Public Sub PicturePostWithoutAPictureWarnsAndPostsNothing()
        Fresh()
        Using form As New frmFbMain, dialogs As New Dialogs
            form.txtPicComment.Text = "外観"
            ' Without a picture path only a warning box appears.
            Click(form, "btnPicPost_Click")
            Assert.Equal({"画像がありません"}, dialogs.Titles)

            ' Fresh emptied the folder, so this path names no file; the post is expected to end in
            ' the error box, and neither attempt writes a photo row.
            form.txtSansho.Text = Folder & "moved.png"
            Click(form, "btnPicPost_Click")
            Assert.Equal({"画像がありません", "エラー"}, dialogs.Titles)
        End Using
        Assert.Empty(Rows("photo"))
    End Sub

    <Fact>
    Public Sub DataFilePicturesAreListedAndLoaded()
        Dim picture As String = Path.Combine(Path.GetDirectoryName(Fresh()), "page.png")
        ' Only the 写真1 item holds a picture path, and only that key is expected in the picture
        ' list; its path is expected in the path box and its image in the preview.
        Dim items As New NameValueCollection From {{"物件名", "メゾン渋谷"}, {"写真1", picture}}
        Using form As New ShownMain(items)
            ' Switching to the picture tab is what fills the list and loads the first picture.
            form.tbcPersonal.SelectedIndex = 3

            Assert.Equal({"写真1"}, form.lstPictures.Items.Cast(Of String)())
            Assert.Equal(picture, form.txtSansho.Text)
            Assert.NotNull(form.picPost.Image)
        End Using
    End Sub

    <Fact>
    Public Sub LinkPostReachesTheStoreAndAMissingLinkWarns()
        Fresh()
        Using form As New frmFbMain, dialogs As New Dialogs
            form.txtLinkShosai.Text = "新着物件です"
            ' Without a link the post is refused with a warning and writes no row; the second post
            ' goes to page 200001 and keeps the description typed before the first, as nothing
            ' cleared it.
            Click(form, "btnLinkPost_Click")
            frmFbMain.targetId = "200001"
            form.txtLink.Text = "https://example.com/bukken/305"
            Click(form, "btnLinkPost_Click")

            Assert.Equal({"リンク設定なし", "投稿完了"}, dialogs.Titles)
        End Using
        Assert.Equal({"200001 https://example.com/bukken/305 新着物件です"},
                     Rows("link").Select(Function(row) String.Join(" ", row("owner"), row("url"), row("comment"))))
    End Sub

    <Fact>
    Public Sub ChoosingATemplateFillsTheBodiesWithTheDataFile()
        Fresh()
        ' Templates are given as name, service and body triples; the blog template shares a name
        ' with a facebook one, and the body expected below shows that only the facebook one is
        ' used.
        WriteTemplates("お知らせ", "facebook", "別の本文", "物件紹介", "facebook", "物件：[[ %物件名% ]]" & vbLf & "[[ %URL% ]]", "物件紹介", "blog", "ブログ用")
        Dim items As New NameValueCollection From {{"物件名", "メゾン渋谷"}, {"URL", "https://example.com/305"}}
        ' Each [[ %key% ]] section, brackets and spaces included, is expected to become the item's
        ' value, and the template's LF line break to become CRLF.
        Dim body As String = "物件：メゾン渋谷" & vbCrLf & "https://example.com/305"
        Using form As New ShownMain(items)
            form.cmbCTemplate.Items.AddRange({"お知らせ", "物件紹介"})
            ' The template is chosen while the status tab is active; switching to the picture and
            ' link tabs afterwards is expected to bring the same body there, and the link tab also
            ' takes the URL item into the link box.
            form.tbcPersonal.SelectedIndex = 2
            form.cmbCTemplate.SelectedIndex = 1
            Assert.Equal(body, form.txtHonbun.Text)

            form.tbcPersonal.SelectedIndex = 3
            Assert.Equal(body, form.txtPicComment.Text)

            form.tbcPersonal.SelectedIndex = 4
            Assert.Equal(body, form.txtLinkShosai.Text)
            Assert.Equal("https://example.com/305", form.txtLink.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheMainFormKeepsTabPageAndTemplateInTheIni()
        Fresh()
        Using form As New ShownMain()
            CallPrivate(form, "fPagesCreate")
            ' Page 2 is chosen after the list is built; closing is expected to write the tab
            ' index, page index, template name and fan flag to the ini, which a new form reads
            ' back.
            form.cmbFPages.SelectedIndex = 2
            form.cmbCTemplate.Items.Add("物件紹介")
            form.cmbCTemplate.SelectedIndex = 0
            form.tbcPersonal.SelectedIndex = 3
            form.Close()
        End Using

        Using nextStart As New frmFbMain
            Assert.Equal({"3", "2", "物件紹介", "0"}, {"selectIndex", "selectfPage", "tempName", "pagefanflg"}.Select(
                         Function(key) nextStart.GetIni("facebook", key, "0", IniFile)))
        End Using
        ' The ini file is expected to be in Shift_JIS, so the Japanese template name shows up when
        ' the raw file is read in that encoding.
        Assert.Contains("tempName=物件紹介", IO.File.ReadAllText(IniFile, ShiftJis))

        ' A saved page that is no longer listed starts on the own wall.
        IO.File.WriteAllText(IniFile, "[facebook]" & vbCrLf & "selectfPage=9" & vbCrLf, ShiftJis)
        ' StaysOpen keeps the form open through Load, and Dialogs closes any modal form that Load
        ' opens.
        Using nextStart As New StaysOpen(), dialogs As New Dialogs
            dialogs.OnForm = Sub(dialog) dialog.Close()
            ' Load is called directly because ShownMain overrides OnLoad; the saved index 9 lies
            ' beyond the list, and the form is expected to fall back to the empty own-wall item.
            CallPrivate(nextStart, "frmFbMain_Load", nextStart, EventArgs.Empty)
            Assert.Equal(0, nextStart.cmbFPages.SelectedIndex)
        End Using
    End Sub

    ''' <summary>
    ''' Started from the test runner the main form finds no data file and closes; this one stays.
    ''' </summary>
    Private Class StaysOpen
        Inherits ShownMain

        ''' <summary>
        ''' Cancelling each close lets the test read the page list after Load has tried to close the
        ''' form.
        ''' </summary>
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            e.Cancel = True
        End Sub

    End Class

End Class
