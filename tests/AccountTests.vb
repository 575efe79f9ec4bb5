''' <summary>
''' Sign-in, the profile, the friends and the post target, answered from the sample store.
''' </summary>
Public Class AccountTests

    <Fact>
    Public Sub SignInTakesTheTokenFromTheLoginDialog()
        ' Fresh signs the program in with a token, so clearing it here makes the test start signed
        ' out; the first token can then come only from the login path.
        Fresh()
        frmFbMain.token = ""
        Using form As New frmFbMain, dialogs As New Dialogs
            ' Each modal form that opens is handed to this handler once and closed at once, yet
            ' the asserts expect a non-empty token after the first sign-in and a different one
            ' after the second.
            dialogs.OnForm = Sub(dialog) dialog.Close()
            CallPrivate(form, "facebookLogin")
            Dim first As String = frmFbMain.token
            ' The second sign-in is compared with the first to show the token is replaced, not
            ' kept.
            CallPrivate(form, "facebookLogin")

            Assert.NotEqual("", first)
            Assert.NotEqual(first, frmFbMain.token)
            Assert.Equal("山田 太郎", form.txtUserName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LoginDialogAnswersNoForAnErrorAndWaitsOnOtherPages()
        Using dialog As New frmFbLoginDialog
            ' A page other than the login success page must leave both the OAuth result and the
            ' dialog result unset, so the dialog keeps waiting.
            CallPrivate(dialog, "WebBrowser1_Navigated", dialog.WebBrowser1, New WebBrowserNavigatedEventArgs(New Uri("https://www.facebook.com/logout.php")))
            Assert.Null(dialog.FbOAuthResult)
            Assert.Equal(DialogResult.None, dialog.DialogResult)

            ' An error query on the success page is expected to give a failed result and close the
            ' dialog with DialogResult.No.
            CallPrivate(dialog, "WebBrowser1_Navigated", dialog.WebBrowser1,
                        New WebBrowserNavigatedEventArgs(New Uri("https://www.facebook.com/connect/login_success.html?error=access_denied&error_description=denied")))
            Assert.False(dialog.FbOAuthResult.IsSuccess)
            Assert.Equal(DialogResult.No, dialog.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub ProfileShowsTheSignedInUserAndKeepsTheUid()
        Fresh()
        Using form As New frmFbMain
            ' The uid is set to another user first; after the click it is expected back at 100001,
            ' the signed-in user, while the boxes show that user's profile and picture.
            SetField(form, "gUid", "100003")
            Click(form, "btnMyPersonal_Click")

            Assert.Equal("山田 太郎", form.txtUserName.Text)
            Assert.Equal("男性", form.txtSei.Text)
            Assert.Equal("北海道札幌市", form.txtBirth.Text)
            Assert.Equal("東京都渋谷区", form.txtAddress.Text)
            Assert.Equal("山田不動産株式会社", form.txtJob.Text)
            Assert.Equal("100001", Field(form, "gUid"))
            Assert.NotNull(form.pcbPersonal.Image)
        End Using
    End Sub

    <Fact>
    Public Sub ProfileShowsWhatTheStoreLacksAsNotSet()
        Fresh()
        Using form As New frmFbMain
            ' User 100002 lacks several fields in the sample store, and each missing one is
            ' expected to show the same placeholder text; user 100004 checks that the first field
            ' gets it too.
            SetField(form, "gUid", "100002")
            CallPrivate(form, "GetPersonalInfo")
            Assert.Equal({"女性", "設定なし", "神奈川県横浜市", "設定なし", "設定なし"},
                         {form.txtSei.Text, form.txtBirth.Text, form.txtAddress.Text, form.txtJob.Text, form.txtJico.Text})

            SetField(form, "gUid", "100004")
            CallPrivate(form, "GetPersonalInfo")
            Assert.Equal("設定なし", form.txtSei.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutATokenTheProfileOnlyWarns()
        Fresh()
        ' With no token the profile call is expected to open only the warning box and leave the
        ' name box empty.
        frmFbMain.token = ""
        Using form As New frmFbMain, dialogs As New Dialogs
            CallPrivate(form, "GetPersonalInfo")
            Assert.Equal({"認証設定がありません"}, dialogs.Titles)
            Assert.Equal("", form.txtUserName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FriendsAreListedWithPicturesAndADoubleClickShowsOne()
        Fresh()
        Using form As New ShownMain()
            ' Switching to the friends tab is what fills the list and the image list, one picture
            ' per friend.
            form.tbcPersonal.SelectedIndex = 1
            Assert.Equal({"佐藤 花子", "鈴木 一郎", "田中 美咲"}, form.lsvFriends.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text))
            Assert.Equal(3, form.imlFriends.Images.Count)

            ' The second friend is selected, so the double-click is expected to jump back to the
            ' first tab, load that friend's profile and make 100003 the current uid.
            form.lsvFriends.Items(1).Selected = True
            CallPrivate(form, "lsvFriends_DoubleClick", form.lsvFriends, EventArgs.Empty)

            Assert.Equal(0, form.tbcPersonal.SelectedIndex)
            Assert.Equal("鈴木 一郎", form.txtUserName.Text)
            Assert.Equal("100003", Field(form, "gUid"))
        End Using
    End Sub

    <Fact>
    Public Sub PostTargetListsAdministeredPagesAndTheirUploadableAlbums()
        Fresh()
        Using form As New ShownMain(), dialogs As New Dialogs
            ' With a target id already set, albumList must run without opening any message box.
            frmFbMain.targetId = "200001"
            CallPrivate(form, "albumList")
            Assert.Empty(dialogs.Titles)

            ' The first item of the page list is empty and stands for the own wall.
            CallPrivate(form, "fPagesCreate")
            Assert.Equal({"", "山田不動産", "渋谷賃貸情報"}, form.cmbFPages.Items.Cast(Of Object)().Select(Function(item) item.ToString()))

            ' Picking a page sets targetId to its id and lists only its albums that can take
            ' uploads; the second page has none, so the album box empties and the label warns, yet
            ' picture posting stays enabled.
            form.cmbFPages.SelectedIndex = 1
            Assert.Equal("200001", frmFbMain.targetId)
            Assert.Equal({"物件写真", "内覧会"}, form.cmbAlbum.Items.Cast(Of Object)().Select(Function(item) item.ToString()))
            Assert.Equal("アルバムを選択して投稿してください", form.lblAlbum.Text)
            Assert.True(form.btnCreateAlbum.Enabled AndAlso form.cmbAlbum.Enabled)

            form.cmbFPages.SelectedIndex = 2
            Assert.Equal(0, form.cmbAlbum.Items.Count)
            Assert.Equal("投稿できるアルバムがありません！", form.lblAlbum.Text)
            Assert.True(form.btnPicPost.Enabled)

            ' Going back to the empty item clears targetId and disables both album choice and
            ' album creation.
            form.cmbFPages.SelectedIndex = 0
            Assert.Equal("", frmFbMain.targetId)
            Assert.False(form.cmbAlbum.Enabled OrElse form.btnCreateAlbum.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PageFanFlagAddsLikedPagesThatCanNotMakeAlbums()
        Fresh()
        Using form As New ShownMain()
            ' The flag is written to the ini before the list is built, and the list built next is
            ' expected to add the liked pages after the administered ones, with FanFlag set on
            ' those only.
            form.PutIni("facebook", "pagefanflg", "1", IniFile)
            CallPrivate(form, "fPagesCreate")
            Assert.Equal({"", "山田不動産", "渋谷賃貸情報", "東京マンション通信"}, form.cmbFPages.Items.Cast(Of Object)().Select(Function(item) item.ToString()))
            Assert.Equal({False, False, True}, form.cmbFPages.Items.Cast(Of frmFbMain.ListItem)().Skip(1).Select(Function(item) item.FanFlag))

            ' A liked page still shows its albums but must not get a new one, so album creation is
            ' disabled.
            form.cmbFPages.SelectedIndex = 3
            Assert.Equal({"読者投稿"}, form.cmbAlbum.Items.Cast(Of Object)().Select(Function(item) item.ToString()))
            Assert.Equal("アルバムを作成できません！", form.lblAlbum.Text)
            Assert.False(form.btnCreateAlbum.Enabled)
        End Using
    End Sub

End Class
