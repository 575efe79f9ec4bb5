' Lists the Facebook pages the signed-in user administers, plus liked pages when an ini setting
' allows, in cmbFPages, and enables the album controls to match the chosen page. fPagesCreate runs
' FQL queries through FacebookClient with the form's token. A selection sets targetId, rebuilds
' the album list, then calls fPagesChg. The new-album panel is shown and hidden by buttons, and
' btnCreate posts an album-creation call for targetId. FilePathSet adds a trailing backslash to a
' folder path.
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports Facebook

Partial Public Class frmFbMain
    Inherits System.Windows.Forms.Form

#Region "グローバル値"
    ''' <summary>
    ''' Combo entry: ToString returns Text so the combo shows the page name, Number carries the
    ''' page_id as a string, and FanFlag marks pages added from the fan query.
    ''' </summary>
    Public Structure ListItem
        Dim Text As String
        Dim Number As String
        Dim FanFlag As Boolean 'true:ファンページ,false:管理者

        Public Overrides Function ToString() As String
            Return Text
        End Function

        ''' <summary>
        ''' コンストラクターの定義
        ''' </summary>
        Public Sub New(ByVal S As String, ByVal I As String, Optional ByVal F As Boolean = False)
            Text = S
            Number = I
            FanFlag = F
        End Sub
    End Structure
#End Region

    ''' <summary>
    ''' 投稿対象となるFacebookページをリストアップする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub fPagesCreate()
        If String.IsNullOrEmpty(token) Then
            cmbFPages.Enabled = False
        Else
            '管理者となっているFBページリストを取得
            cmbFPages.Enabled = True

            ' Each returned row is read by position: column 0 is the page name and column 1 is the
            ' page_id.
            Dim query As String = "SELECT name,page_id,checkins FROM page WHERE page_id IN(SELECT page_id FROM page_admin WHERE uid=me())"
            Dim fb As Facebook.FacebookClient = New FacebookClient(token)
            Dim result = Nothing
            Try
                result = CType(fb.Query(query), IList(Of Object))
                cmbFPages.Items.Clear()

                ' The blank first entry has an empty Number, so choosing it clears targetId and
                ' fPagesChg then disables the album controls.
                cmbFPages.Items.Add(New ListItem("", ""))
                For i As Integer = 0 To result.Count - 1
                    With result(i)
                        cmbFPages.Items.Add(New ListItem(result(i)(0).ToString, result(i)(1).ToString))
                    End With
                Next

                '★ファンページを取得するように変わった(2013/3/26)
                If Integer.Parse(GetIni("facebook", "pagefanflg", "0", DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")) = 1 Then '1は表示

                    ' This runs only when pagefanflg in the per-machine, per-user ini file parses
                    ' to 1. A non-numeric value makes Integer.Parse throw, and the general Catch
                    ' below handles it.
                    query = "SELECT name,page_id,checkins FROM page WHERE page_id IN(SELECT page_id FROM page_fan WHERE uid=me())"
                    result = CType(fb.Query(query), IList(Of Object))

                    Dim listed As Boolean = False
                    For i As Integer = 0 To result.Count - 1
                        With result(i)
                            listed = False
                            ' A fan page is skipped if its page_id matches the Number of any
                            ' existing entry. A page the user both administers and likes therefore
                            ' stays as an admin entry with FanFlag False.
                            For n As Integer = 0 To cmbFPages.Items.Count - 1
                                If result(i)(1) = (CType(cmbFPages.Items(n), ListItem)).Number Then
                                    listed = True
                                End If
                            Next
                            If listed = False Then
                                cmbFPages.Items.Add(New ListItem(result(i)(0).ToString, result(i)(1).ToString, True))
                            End If
                        End With
                    Next
                End If

                ' The count includes the blank entry, so fewer than 2 means no page was found.
                If cmbFPages.Items.Count < 2 Then
                    cmbFPages.Enabled = False
                End If
            Catch ex As FacebookApiException
                MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
                cLogger.errLog(DirName, ex.StackTrace)
            Catch ex As Exception
                MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
                cLogger.errLog(DirName, ex.StackTrace)
            End Try
        End If
    End Sub

    Private Sub cmbFPages_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbFPages.SelectedIndexChanged
        'ページコンボボックスのアイテムが選択された
        targetId = CType(cmbFPages.SelectedItem, ListItem).Number
        ' This runs after targetId has been updated from the selection, and before the enable
        ' states are recomputed.
        albumList()  'アルバムリストを作成
        fPagesChg()
    End Sub

    Private Sub fPagesChg()
        If String.IsNullOrEmpty(token) Then
            cmbFPages.Enabled = False
            cmbAlbum.Enabled = False
            btnCreateAlbum.Enabled = False
        Else
            cmbFPages.Enabled = True

            ' Album selection needs both a non-empty targetId and a selected item. Or evaluates
            ' both sides.
            If String.IsNullOrEmpty(targetId) Or cmbFPages.SelectedItem Is Nothing Then
                cmbAlbum.Enabled = False
                btnCreateAlbum.Enabled = False
            Else
                cmbAlbum.Enabled = True
                Dim item = CType(cmbFPages.SelectedItem, ListItem)
                ' Pages that came only from the fan query may have albums chosen but not created.
                If item.FanFlag = True Then
                    btnCreateAlbum.Enabled = False
                Else
                    btnCreateAlbum.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub btnCreateAlbum_Click(sender As System.Object, e As System.EventArgs) Handles btnCreateAlbum.Click
        pnlNewAlbum.Visible = True
    End Sub

    Private Sub btnCnl_Click(sender As System.Object, e As System.EventArgs) Handles btnCnl.Click
        pnlNewAlbum.Visible = False
    End Sub

    Private Sub btnCreate_Click(sender As System.Object, e As System.EventArgs) Handles btnCreate.Click
        '作成
        Try
            Dim fb As Facebook.FacebookClient = New FacebookClient(token)
            ' Posts photos.createAlbum with a fixed name for targetId. The panel is hidden only
            ' when Post returns without throwing; on error it stays open.
            Dim d As New Dictionary(Of String, Object) From {
                {"method", "photos.createAlbum"},
                {"name", "aiueko"},
                {"uid", targetId}
            }

            fb.Post(d)
            pnlNewAlbum.Visible = False

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
            cLogger.errLog(DirName, ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' フォルダ名に\を付与する
    ''' </summary>
    ''' <param name="strFilePath">任意のパス</param>
    ''' <returns>末尾に\を付与したパス</returns>
    ''' <remarks></remarks>
    Public Shared Function FilePathSet(ByVal strFilePath As String) As String
        ' Null or empty input falls through to return "". For example, "C:\data" becomes
        ' "C:\data\", and "C:\data\" is returned unchanged.
        Dim tmp As String = ""

        '値があった場合には末尾に\をつけておく
        If String.IsNullOrEmpty(strFilePath) = True Then
        ElseIf strFilePath.EndsWith("\") = True Then
            tmp = strFilePath
        Else
            tmp = strFilePath & "\"
        End If

        Return tmp
    End Function

End Class
