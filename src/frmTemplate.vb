' Lets the user manage per-service text templates in a form: list the saved templates, edit their
' body text, insert item placeholders and tag snippets, and create, copy, rename, delete, reorder
' and save entries. Every action reads the full template array from XMLData.TempReader, changes it
' in memory, writes the whole array back with a writer call, then calls startUp to rebuild the
' lists. The caller must set Items, Tags, ServiceName and SelectedIndex before the form loads,
' because Load runs startUp, which reads them. Window size, position and splitter position are
' kept in a per-machine, per-user ini file.
Imports System.Collections.Specialized
Public Class frmTemplate

    ''' <summary>
    ''' Only the keys are used here, as insertable placeholder names; the values are never read.
    ''' </summary>
    Dim _Items As New NameValueCollection
    ''' <summary>
    ''' Key is the name shown in lstHtmlTag; its first value is the snippet, where "test" marks
    ''' where selected text goes.
    ''' </summary>
    Dim _Tags As New NameValueCollection
    ''' <summary>
    ''' Only entries whose ServiceName equals this string are shown or changed; "facebook" also
    ''' hides the preview button and tag list.
    ''' </summary>
    Dim _ServiceName As String = ""
    ''' <summary>
    ''' Template to select after loading; -1 or any out-of-range value falls back to the first
    ''' entry.
    ''' </summary>
    Dim _selectedIndex As Integer = -1

    Public WriteOnly Property Items As NameValueCollection
        Set(ByVal value As NameValueCollection)
            _Items = value
        End Set
    End Property

    Public WriteOnly Property ServiceName As String
        Set(ByVal value As String)
            _ServiceName = value
        End Set
    End Property

    Public WriteOnly Property Tags As NameValueCollection
        Set(ByVal value As NameValueCollection)
            _Tags = value
        End Set
    End Property

    Public WriteOnly Property SelectedIndex As Integer
        Set(ByVal value As Integer)
            _selectedIndex = value
        End Set
    End Property


    ''' <summary>
    ''' The file name joins DirName, machine name, "-", user name and "sns.ini", so each
    ''' machine/user pair keeps its own layout.
    ''' </summary>
    Private Sub frmTemplate_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'フォームの縦幅(iniファイル:ピクセル)
        frmFbMain.PutIni("facebook", "TempHeight", Me.Height, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")
        '    'フォームの横幅(iniファイル:ピクセル)
        frmFbMain.PutIni("facebook", "TempWidth", Me.Width, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")
        '    'フォームの上座標(iniファイル:ピクセル)
        frmFbMain.PutIni("facebook", "TempTop", Me.Top, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")
        '    'フォームの左座標(iniファイル:ピクセル)
        frmFbMain.PutIni("facebook", "TempLeft", Me.Left, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")

        ' The splitter position is saved so Load can restore it on the next open.
        frmFbMain.PutIni("facebook", "Border", SplitContainer1.SplitterDistance, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")

    End Sub


    'フォームの最初の動き
    Private Sub frmTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Negative stored values are clamped to 0. Height and width default to the designer size,
        ' and top and left default to 0 when the key is missing.
        Dim iniValue As Integer
        '    'Iniファイルから読み込み
        iniValue = frmFbMain.GetIni("facebook", "TempHeight", Me.Height, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")
        If iniValue < 0 Then
            Me.Height = 0
        Else
            Me.Height = iniValue
        End If

        '    'Iniファイルから読み込み
        iniValue = frmFbMain.GetIni("facebook", "TempWidth", Me.Width, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")
        If iniValue < 0 Then
            Me.Width = 0
        Else
            Me.Width = iniValue
        End If


        '    'Iniファイルから読み込み
        iniValue = frmFbMain.GetIni("facebook", "TempTop", 0, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")
        If iniValue < 0 Then
            Me.Top = 0
        Else
            Me.Top = iniValue
        End If


        '    'Iniファイルから読み込み
        iniValue = frmFbMain.GetIni("facebook", "TempLeft", 0, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")
        If iniValue < 0 Then
            Me.Left = 0
        Else
            Me.Left = iniValue
        End If

        ' Defaults to 0 when nothing is stored; unlike the other values it is not clamped.
        SplitContainer1.SplitterDistance = frmFbMain.GetIni("facebook", "Border", 0, frmFbMain.DirName & System.Environment.MachineName & "-" & System.Environment.UserName & "sns.ini")


        ' Runs after the layout is restored so the lists fill the resized form.
        startUp()

    End Sub

    ''' <summary>
    ''' Rebuilds all three lists from the current fields and file contents. It ends by setting a
    ''' selection, which raises lstTemplateName_SelectedIndexChanged and reloads txtHonbun from the
    ''' file.
    ''' </summary>
    Private Sub startUp()
        lstTemplateItem.Items.Clear()


        For i = 0 To _Items.Count - 1
            ' Keys starting with any of these prefixes are left out of the insertable item list;
            ' all other keys are added in collection order.
            If _Items.GetKey(i).StartsWith("原紙") Or
                _Items.GetKey(i).StartsWith("写真") Or
                _Items.GetKey(i).StartsWith("間取1") Or
                _Items.GetKey(i).StartsWith("間取2") Or
                _Items.GetKey(i).StartsWith("間取3") Or
                _Items.GetKey(i).StartsWith("間取4") Or
                _Items.GetKey(i).StartsWith("ロゴ") Then

            Else
                lstTemplateItem.Items.Add(_Items.GetKey(i))
            End If

        Next

        If _ServiceName = "facebook" Then
            btnPreview.Visible = False
            lstHtmlTag.Visible = False
        Else
            btnPreview.Visible = True
        End If


        lstTemplateName.Items.Clear()
        ' Editing controls start disabled and are enabled only if at least one template exists for
        ' this service.
        btnDel.Enabled = False
        btnSetCopy.Enabled = False
        btnSetChenge.Enabled = False
        GroupBox1.Enabled = False
        txtHonbun.Text = String.Empty
        Dim xmlTmp() As XMLTemplate = XMLData.TempReader()
        If xmlTmp IsNot Nothing AndAlso xmlTmp.Length > 0 Then
            ' Any exception while filling the list is swallowed, leaving whatever names were added
            ' before it.
            Try
                For Each xml As XMLTemplate In xmlTmp
                    If xml.ServiceName = _ServiceName Then
                        lstTemplateName.Items.Add(xml.SettingName)
                    End If
                Next
                If lstTemplateName.Items.Count < 1 Then

                Else
                    btnDel.Enabled = True
                    btnSetCopy.Enabled = True
                    btnSetChenge.Enabled = True
                    GroupBox1.Enabled = True
                End If
            Catch ex As Exception

            End Try
        End If

        xmlTmp = Nothing
        '　HTMLタグ
        lstHtmlTag.Items.Clear()

        For i = 0 To _Tags.Count - 1
            lstHtmlTag.Items.Add(_Tags.Keys(i))
        Next


        ' Items.Clear above reset the selection to -1, so setting any index here always raises the
        ' change event and loads the body text.
        If lstTemplateName.Items.Count > 0 Then
            If _selectedIndex <= lstTemplateName.Items.Count - 1 AndAlso _selectedIndex > -1 Then
                lstTemplateName.SelectedIndex = _selectedIndex
            Else
                lstTemplateName.SelectedIndex = 0
            End If

        End If

    End Sub

    '新規登録
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click


        Dim setName As String = String.Empty
        ' The file is read again here so the banned-name list reflects what is actually stored
        ' right now.
        Dim xmlTemplate() As XMLTemplate = XMLData.TempReader()
        ' Names already used by entries of this service are handed to the edit box as banned names.
        Dim banList() As String = New String() {}
        If xmlTemplate IsNot Nothing Then
            Dim cntBan As Long = 0
            For i As Integer = 0 To xmlTemplate.Count - 1
                If xmlTemplate(i).ServiceName = _ServiceName Then
                    ' The array grows one slot per match. For example, three matching entries give
                    ' a banList of length 3.
                    ReDim Preserve banList(cntBan)
                    banList(cntBan) = xmlTemplate(i).SettingName
                    cntBan += 1
                End If
            Next
        End If

        ' Uses the form's default instance. Disposing it after the dialog closes means the next
        ' use starts from a fresh instance.
        Dim frm As frmEditBox = frmEditBox

        frm.lblTextSet = "設定名を入力してください。"
        frm.ttlTextSet = "設定名入力"
        frm.textInput = ""
        frm.lblWarningSet = "同じ設定名があります。"
        frm.banStrSet = banList
        frm.txtImeMode = ImeMode.Hiragana
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowDialog()
        ' An empty result is treated as a cancel and nothing is written.
        setName = frm.textInput
        frm.Dispose()
        frm = Nothing

        If String.IsNullOrEmpty(setName) Then
            Exit Sub
        End If


        'XMLに書く処理
        If XMLData.NewTempWriter(_ServiceName, setName) Then
            MsgBox(setName & " を作成しました", MsgBoxStyle.Information, "作成完了")
            ' After the rebuild the new name is looked up by text and selected, so its (empty)
            ' body is shown.
            startUp()

            For i As Integer = 0 To lstTemplateName.Items.Count - 1
                If CStr(lstTemplateName.Items.Item(i)) = setName Then
                    lstTemplateName.SelectedIndex = i
                    Exit For
                End If
            Next


        Else
            MsgBox("新規作成に失敗しました", MsgBoxStyle.Exclamation, "新規作成失敗")
        End If

    End Sub

    '削除ボタン
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        If lstTemplateName.SelectedIndex < 0 Then '未選択なら
            MsgBox("削除したい設定名を選択してください。", MsgBoxStyle.Exclamation, "削除対象未選択")
        Else

            ' The position is kept so a neighbouring entry can be selected after the list is
            ' rebuilt.
            Dim i As Integer = lstTemplateName.SelectedIndex

            If MsgBox(CStr(lstTemplateName.SelectedItem) & "を削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "削除確認") = MsgBoxResult.Yes Then
                Dim xmlTemplate() As XMLTemplate = XMLData.TempReader()
                If xmlTemplate IsNot Nothing Then
                    'コピー元の内容と前の内容をつめた内容をコピー先に
                    Dim xmlTmp2(xmlTemplate.Length - 2) As XMLTemplate
                    Dim cnt As Integer = 0
                    For j As Integer = 0 To xmlTemplate.Length - 1
                        '選択された項目なら飛ばして選択された項目より後ろなら前に残さない
                        If xmlTemplate(j).ServiceName = _ServiceName And xmlTemplate(j).SettingName = CStr(lstTemplateName.SelectedItem) Then
                            cnt = 1
                        Else
                            xmlTmp2(j - cnt) = xmlTemplate(j)
                        End If

                    Next

                    XMLData.TempWriter(xmlTmp2)
                End If
                startUp()
                ' Selects the entry above the deleted one. Deleting the first entry gives -1,
                ' which leaves nothing selected.
                lstTemplateName.SelectedIndex = i - 1
            End If
        End If
    End Sub

    'コピー
    Private Sub btnSetCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCopy.Click

        Dim setName As String = String.Empty
        Dim xmlTemplate() As XMLTemplate = XMLData.TempReader()
        ' These are the same banned names as for a new entry, so the copy cannot take an existing
        ' name for this service.
        Dim banList() As String = New String() {}
        Dim cntBan As Long = 0
        If xmlTemplate IsNot Nothing Then
            For i As Integer = 0 To xmlTemplate.Count - 1
                If xmlTemplate(i).ServiceName = _ServiceName Then
                    ReDim Preserve banList(cntBan)
                    banList(cntBan) = xmlTemplate(i).SettingName
                    cntBan += 1
                End If
            Next
        End If


        Dim frm As frmEditBox = frmEditBox


        frm.lblTextSet = "設定名を入力してください。"
        frm.ttlTextSet = "設定名入力"
        ' The edit box starts with the current name so the user can just alter it.
        frm.textInput = CStr(lstTemplateName.SelectedItem)
        frm.lblWarningSet = "同じ設定名があります。"
        frm.banStrSet = banList
        frm.txtImeMode = ImeMode.Hiragana
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowDialog()
        setName = frm.textInput
        frm.Dispose()
        frm = Nothing

        If String.IsNullOrEmpty(setName) Then
            Exit Sub
        End If


        ' The array has one extra slot at the end, which receives the copy.
        Dim xmlTmp(xmlTemplate.Length) As XMLTemplate

        For i As Integer = 0 To xmlTemplate.Length - 1
            xmlTmp(i) = New XMLTemplate
            If xmlTemplate(i).ServiceName = _ServiceName And xmlTemplate(i).SettingName = CStr(lstTemplateName.SelectedItem) Then
                ' The copy takes the new name and the source's body text. Every original entry
                ' keeps its own index below.
                xmlTmp(xmlTmp.Length - 1) = New XMLTemplate
                xmlTmp(xmlTmp.Length - 1).ServiceName = _ServiceName
                xmlTmp(xmlTmp.Length - 1).SettingName = setName
                xmlTmp(xmlTmp.Length - 1).Tempcontent = xmlTemplate(i).Tempcontent
            End If

            xmlTmp(i) = xmlTemplate(i)
        Next

        XMLData.TempWriter(xmlTmp)

        startUp()

        For i As Integer = 0 To lstTemplateName.Items.Count - 1
            If CStr(lstTemplateName.Items.Item(i)) = setName Then
                lstTemplateName.SelectedIndex = i
                Exit For
            End If
        Next

    End Sub

    '設定名変更
    Private Sub btnSetChenge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetChenge.Click
        Dim setName As String = CStr(lstTemplateName.SelectedItem)
        Dim xmlTemplate() As XMLTemplate = XMLData.TempReader()
        Dim banList() As String = New String() {}
        Dim cntBan As Long = 0

        If xmlTemplate IsNot Nothing Then

            For i As Integer = 0 To xmlTemplate.Count - 1
                If xmlTemplate(i).ServiceName = _ServiceName Then
                    ReDim Preserve banList(cntBan)
                    banList(cntBan) = xmlTemplate(i).SettingName
                    cntBan += 1
                End If
            Next
        End If

        Dim frm As frmEditBox = frmEditBox

        frm.lblTextSet = "設定名を入力してください。"
        frm.ttlTextSet = "設定名入力"
        frm.textInput = CStr(lstTemplateName.SelectedItem)
        frm.lblWarningSet = "同じ設定名があります。"
        frm.banStrSet = banList
        frm.txtImeMode = ImeMode.Hiragana
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowDialog()
        setName = frm.textInput
        frm.Dispose()
        frm = Nothing

        If String.IsNullOrEmpty(setName) Then
            Exit Sub
        End If

        ' Renames every stored entry that matches this service and the old name, which is still
        ' the list's selected item at this point.
        For i = 0 To xmlTemplate.Length - 1
            If xmlTemplate(i).ServiceName = _ServiceName And xmlTemplate(i).SettingName = CStr(lstTemplateName.SelectedItem) Then
                xmlTemplate(i).SettingName = setName
            End If
        Next

        ' The rebuild below loses the selection, so it is found again by the new name.
        XMLData.TempWriter(xmlTemplate)

        startUp()

        For i As Integer = 0 To lstTemplateName.Items.Count - 1
            If CStr(lstTemplateName.Items.Item(i)) = setName Then
                lstTemplateName.SelectedIndex = i
                Exit For
            End If
        Next

    End Sub

    '設定名一覧のindexが変わった時の動き
    Private Sub lstTemplateName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles lstTemplateName.SelectedIndexChanged


        Dim xmlTemplate() As XMLTemplate = XMLData.TempReader()

        '取り立てたXMLからText等へ
        If xmlTemplate IsNot Nothing Then
            For i = 0 To xmlTemplate.Length - 1
                If xmlTemplate(i).ServiceName = _ServiceName And xmlTemplate(i).SettingName = CStr(lstTemplateName.SelectedItem) Then
                    ' Removing CR and then turning LF into CRLF makes LF-only and CRLF text both
                    ' show as CRLF lines. For example, "a\r\nb" becomes "a\nb" and then "a\r\nb".
                    ' If several entries match, the last one wins.
                    txtHonbun.Text = Replace(Replace(xmlTemplate(i).Tempcontent, vbCr, ""), vbLf, vbNewLine)
                End If
            Next
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim xmlTemp() As XMLTemplate = XMLData.TempReader
        If xmlTemp IsNot Nothing Then
            For cnt = 0 To xmlTemp.Length - 1
                If xmlTemp(cnt).ServiceName = _ServiceName And xmlTemp(cnt).SettingName = CStr(lstTemplateName.SelectedItem) Then
                    ' Only the in-memory entry is changed. Nothing reaches the file until
                    ' TempWriter runs below.
                    xmlTemp(cnt).Tempcontent = txtHonbun.Text
                End If
            Next
            ' The confirmation is shown only when the writer reports success. A failure shows
            ' nothing.
            If XMLData.TempWriter(xmlTemp) Then
                MsgBox("保存しました", MsgBoxStyle.Information, "保存完了")
            End If

        End If


    End Sub

    Private Sub lstTemplateItem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTemplateItem.DoubleClick

        ' The two list handlers below clear each other's selection, so at most one source is
        ' active and the branches here are exclusive.
        If lstTemplateItem.SelectedIndex < 0 And lstHtmlTag.SelectedIndex < 0 Then
            MsgBox("選んでから追加してください。", MsgBoxStyle.Exclamation, "項目未選択")
        Else

            If lstTemplateItem.SelectedIndex >= 0 Then

                Dim caret As Integer = txtHonbun.SelectionStart
                ' Items are inserted as "[[ %key% ]]". For example, key "price" becomes "[[
                ' %price% ]]".
                Dim str As String = "[[ %" & CStr(lstTemplateItem.SelectedItem) & "% ]]"

                txtHonbun.Text = txtHonbun.Text.Substring(0, caret) & str & txtHonbun.Text.Substring(caret, txtHonbun.Text.Length - caret)

                txtHonbun.Focus()
                ' Puts the caret just after the inserted text so repeated inserts follow one
                ' another.
                txtHonbun.Select(caret + str.Length, 0)

            ElseIf lstHtmlTag.SelectedIndex >= 0 Then

                Dim caret As Integer = txtHonbun.SelectionStart
                Dim strs() As String = _Tags.GetValues(CStr(lstHtmlTag.SelectedItem))
                ' A snippet without CRLF is treated as a single line that wraps the selection.
                If strs(0).IndexOf(vbCrLf) < 0 Then
                    'replace(置き換え元,置き換え先)
                    Dim str As String = strs(0).Replace("test", txtHonbun.SelectedText)

                    ' SelectionStart is the start of the selection, so the text from caret for the
                    ' selection's length is replaced by the wrapped result.
                    txtHonbun.Text = txtHonbun.Text.Substring(0, caret) & str & txtHonbun.Text.Substring(caret + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - caret - txtHonbun.SelectedText.Length)

                    txtHonbun.Focus()
                    txtHonbun.Select(caret + str.Length, 0)
                Else
                    If txtHonbun.SelectedText.Length <= 0 Then
                        ' With no selection, a multi-line snippet is inserted with its "test"
                        ' placeholder removed.
                        txtHonbun.Text = txtHonbun.Text.Substring(0, caret) & strs(0).Replace("test", "") & txtHonbun.Text.Substring(caret, txtHonbun.Text.Length - caret)
                    Else
                        ' A multi-line snippet is read as opening line, per-line pattern and
                        ' closing line (spl(0), spl(1), spl(2)), so it needs at least three lines.
                        ' Each non-empty selected line, without its line end, is put into the pattern in
                        ' place of "test".
                        ' The pieces are joined with LF rather than CRLF.
                        Dim spl As String() = Split(strs(0), vbCrLf)
                        Dim str As String = spl(0) & vbLf
                        For Each line As String In Split(Replace(txtHonbun.SelectedText, vbCr, ""), vbLf)

                            If String.IsNullOrEmpty(line) = False Then
                                str &= spl(1).Replace("test", line) & vbLf
                            End If

                        Next

                        str &= spl(2) & vbLf

                        ' The selected span is replaced just as in the single-line case. The caret
                        ' and focus are not reset afterwards.
                        txtHonbun.Text = txtHonbun.Text.Substring(0, caret) & str & txtHonbun.Text.Substring(caret + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - caret - txtHonbun.SelectedText.Length)
                    End If


                End If

            End If

        End If
    End Sub

    Private Sub lstTemplateItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplateItem.SelectedIndexChanged
        ' The guard stops the clearing done in the other list's handler, which raises this event
        ' with -1, from clearing this list in turn.
        If lstTemplateItem.SelectedIndex < 0 Then Exit Sub
        lstHtmlTag.SelectedIndex = -1
    End Sub

    Private Sub lstHtmlTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstHtmlTag.SelectedIndexChanged
        If lstHtmlTag.SelectedIndex < 0 Then Exit Sub
        lstTemplateItem.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Does the same insertion as the item list's double-click handler, but is triggered by the
    ''' button.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' Both lists unselected means there is nothing to insert.
        If lstTemplateItem.SelectedIndex < 0 And lstHtmlTag.SelectedIndex < 0 Then
            MsgBox("項目を選んでから追加してください。", MsgBoxStyle.Exclamation, "項目未選択")
        Else

            If lstTemplateItem.SelectedIndex >= 0 Then

                Dim caret As Integer = txtHonbun.SelectionStart
                Dim str As String = "[[ %" & CStr(lstTemplateItem.SelectedItem) & "% ]]"

                txtHonbun.Text = txtHonbun.Text.Substring(0, caret) & str & txtHonbun.Text.Substring(caret, txtHonbun.Text.Length - caret)

                txtHonbun.Focus()
                txtHonbun.Select(caret + str.Length, 0)

            ElseIf lstHtmlTag.SelectedIndex >= 0 Then

                Dim caret As Integer = txtHonbun.SelectionStart
                Dim strs() As String = _Tags.GetValues(CStr(lstHtmlTag.SelectedItem))
                If strs(0).IndexOf(vbCrLf) < 0 Then
                    'replace(置き換え元,置き換え先)
                    Dim str As String = strs(0).Replace("test", txtHonbun.SelectedText)

                    txtHonbun.Text = txtHonbun.Text.Substring(0, caret) & str & txtHonbun.Text.Substring(caret + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - caret - txtHonbun.SelectedText.Length)

                    txtHonbun.Focus()
                    txtHonbun.Select(caret + str.Length, 0)
                Else
                    If txtHonbun.SelectedText.Length <= 0 Then
                        txtHonbun.Text = txtHonbun.Text.Substring(0, caret) & strs(0).Replace("test", "") & txtHonbun.Text.Substring(caret, txtHonbun.Text.Length - caret)
                    Else
                        ' Same three-line split as in the double-click handler: opening line,
                        ' per-line pattern, closing line.
                        Dim spl As String() = Split(strs(0), vbCrLf)
                        Dim str As String = spl(0) & vbLf
                        ' CRs are dropped before splitting on LF, so CRLF and LF selections give
                        ' the same lines. Empty lines are skipped.
                        For Each line As String In Split(Replace(txtHonbun.SelectedText, vbCr, ""), vbLf)

                            If String.IsNullOrEmpty(line) = False Then
                                str &= spl(1).Replace("test", line) & vbLf
                            End If

                        Next

                        str &= spl(2) & vbLf

                        txtHonbun.Text = txtHonbun.Text.Substring(0, caret) & str & txtHonbun.Text.Substring(caret + txtHonbun.SelectedText.Length, txtHonbun.Text.Length - caret - txtHonbun.SelectedText.Length)
                    End If


                End If

            End If

        End If

    End Sub

    Private Sub txtHonbun_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    'text_box内全削除
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        ' An empty box needs no confirmation.
        If String.IsNullOrEmpty(txtHonbun.Text) Then Exit Sub

        If MsgBox("クリアします。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "クリアします") = MsgBoxResult.Yes Then
            ' Only the text box is cleared; the stored template changes only when Save is pressed.
            txtHonbun.Text = ""
        End If

    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

        ' Index 0 is already at the top, and -1 means nothing is selected.
        If lstTemplateName.SelectedIndex < 1 Then Exit Sub
        ' The unsaved body is kept because startUp and the reselection reload the text from the
        ' file. It is put back at the end.
        Dim honbunStr As String = txtHonbun.Text

        Dim xml() As XMLTemplate = XMLData.TempReader()
        Dim targetIndex As Integer = 0
        Dim tmpXml As New XMLTemplate
        Dim PreSubTitleName As String = CStr(lstTemplateName.Items(lstTemplateName.SelectedIndex))


        Try

            '取り立てたXMLから選択された項目を探し、一つ前に持っていく。

            If xml IsNot Nothing Then
                ' The list mirrors this service's entries in file order, so the entry above is met
                ' first. Its slot and value are remembered, then the selected entry moves into
                ' that slot and the remembered entry takes the selected entry's old slot.
                For i As Integer = 0 To xml.Length - 1
                    If xml(i).ServiceName = _ServiceName And xml(i).SettingName = CStr(lstTemplateName.Items(lstTemplateName.SelectedIndex)) Then
                        xml(targetIndex) = xml(i)
                        xml(i) = tmpXml
                    ElseIf xml(i).ServiceName = _ServiceName And xml(i).SettingName = CStr(lstTemplateName.Items(lstTemplateName.SelectedIndex - 1)) Then
                        tmpXml = xml(i)
                        targetIndex = i
                    End If
                Next

                XMLData.TempWriter(xml)
            End If
        Catch ex As Exception

        Finally

            If xml IsNot Nothing Then xml = Nothing

            startUp()

            For i As Integer = 0 To lstTemplateName.Items.Count - 1
                ' The moved entry is found again by its name, so it stays selected at its new
                ' position.
                If PreSubTitleName = lstTemplateName.Items(i) Then
                    lstTemplateName.SelectedIndex = i
                    Exit For
                End If
            Next
            txtHonbun.Text = honbunStr
        End Try
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' Nothing moves if no entry is selected or the last entry is selected.
        If lstTemplateName.SelectedIndex < 0 Or lstTemplateName.SelectedIndex = lstTemplateName.Items.Count - 1 Then Exit Sub
        Dim honbunStr As String = txtHonbun.Text

        Dim xml() As XMLTemplate = XMLData.TempReader()
        Dim targetIndex As Integer = 0
        Dim tmpXml As New XMLTemplate
        Dim PreSubTitleName As String = CStr(lstTemplateName.Items(lstTemplateName.SelectedIndex))

        Try

            '取り立てたXMLから選択された項目を探し、一つ後ろに持っていく。

            If xml IsNot Nothing Then
                ' The selected entry is met first and remembered. When the entry below it is
                ' found, that entry moves into the selected entry's slot and the selected entry
                ' takes its place.
                For i As Integer = 0 To xml.Length - 1
                    If xml(i).ServiceName = _ServiceName And xml(i).SettingName = CStr(lstTemplateName.Items(lstTemplateName.SelectedIndex)) Then
                        tmpXml = xml(i)
                        targetIndex = i
                    ElseIf xml(i).ServiceName = _ServiceName And xml(i).SettingName = CStr(lstTemplateName.Items(lstTemplateName.SelectedIndex + 1)) Then
                        xml(targetIndex) = xml(i)
                        xml(i) = tmpXml
                    End If
                Next

                XMLData.TempWriter(xml)
            End If
        Catch ex As Exception

        Finally

            If xml IsNot Nothing Then xml = Nothing

            startUp()

            For i As Integer = 0 To lstTemplateName.Items.Count - 1
                If PreSubTitleName = lstTemplateName.Items(i) Then
                    lstTemplateName.SelectedIndex = i
                    Exit For
                End If
            Next
            ' Restores the body text that was being edited before the refresh reloaded it from the
            ' file.
            txtHonbun.Text = honbunStr
        End Try
    End Sub
End Class
