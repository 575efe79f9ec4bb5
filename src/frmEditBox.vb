Public Class frmEditBox

#Region "内部変数"

    ''' <summary>
    ''' 画面の説明用
    ''' </summary>
    ''' <remarks></remarks>
    Private _labelText As String = String.Empty

    ''' <summary>
    ''' タイトルテキスト
    ''' </summary>
    ''' <remarks></remarks>
    Private _titleText As String = String.Empty

    ''' <summary>
    ''' 入力された文字列受け取り用
    ''' </summary>
    ''' <remarks></remarks>
    Private _textInput As String = String.Empty

    ''' <summary>
    ''' ワーニングラベルのテキスト用変数
    ''' </summary>
    ''' <remarks></remarks>
    Private _labelWarning As String = String.Empty

    ''' <summary>
    ''' 使用不可の文字列リスト
    ''' </summary>
    ''' <remarks></remarks>
    Private _banStr() As String = {}

    ''' <summary>
    ''' 使用不可の文字のリスト
    ''' </summary>
    ''' <remarks></remarks>
    Private _banChar() As Char = {}

    ''' <summary>
    ''' テキストボックスのime mode保持用
    ''' </summary>
    ''' <remarks></remarks>
    Private _txtImeMode As ImeMode = ImeMode.Alpha

    ''' <summary>
    ''' 入力なしでも登録を許すかフラグ holds "emptyOK" flg
    ''' </summary>
    ''' <remarks></remarks>
    Private _emptyOKflg As Boolean = False


#End Region

#Region "プロパティ"

    ''' <summary>
    ''' These values are read only in Load, so they must be set before the form is shown; later
    ''' changes have no effect.
    ''' </summary>
    Public WriteOnly Property lblTextSet As String
        Set(ByVal value As String)
            _labelText = value
        End Set
    End Property

    Public WriteOnly Property ttlTextSet As String
        Set(ByVal value As String)
            _titleText = value
        End Set
    End Property

    ''' <summary>
    ''' 入力された文字列受け渡し用 input string
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property textInput As String
        Get
            Return _textInput
        End Get
        Set(ByVal value As String)
            ' A value set before showing pre-fills the box; after closing it holds the accepted
            ' text.
            _textInput = value
        End Set
    End Property

    ''' <summary>
    ''' ワーニングラベル用 warning label
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property lblWarningSet As String
        Set(ByVal value As String)
            _labelWarning = value
        End Set
    End Property

    ''' <summary>
    ''' 禁止する文字列の保持
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property banStrSet As String()
        Set(ByVal value As String())
            ' Passing Nothing makes Count throw on every text change, which ends in the error
            ' message box.
            _banStr = value
        End Set
    End Property

    ''' <summary>
    ''' 禁止文字の保持
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property banCharSet As Char()
        Set(ByVal value As Char())
            _banChar = value
        End Set
    End Property


    ''' <summary>
    ''' IMEモード設定
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property txtImeMode As ImeMode
        Set(ByVal value As ImeMode)
            _txtImeMode = value
        End Set
    End Property

    ''' <summary>
    ''' 空でも登録を許すか否か
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property emptyFlgSet As Boolean
        Set(ByVal value As Boolean)
            _emptyOKflg = value
        End Set
    End Property

#End Region

#Region "ボタンイベント"

    ''' <summary>
    ''' OKボタン押下 push "OK" button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        '入力文字列を保持して終了 put "input" on _textInput, and close
        _textInput = txtInput.Text
        Me.Close()

    End Sub

    ''' <summary>
    ''' キャンセルボタン－クリック push "Cancel" button 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        '返却値なしかつ終了 leave blank on _textinput and close
        _textInput = ""
        ' Cancel always yields an empty string, as does an OK with an allowed empty entry.
        Me.Close()

    End Sub

#End Region

#Region "フォームロード"

    ''' <summary>
    ''' フォームロード時の処理 load "Form load" process
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmEditBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        '画面の説明をセット set the description
        If Not String.IsNullOrEmpty(_labelText) Then
            Me.lblText.Text = _labelText
        End If

        'タイトルをセット set title
        If Not String.IsNullOrEmpty(_titleText) Then
            Me.Text = _titleText
        End If

        '引数に渡された文字があれば、テキストボックスにセット input string as "args" in textbox
        If Not String.IsNullOrEmpty(_textInput) Then
            ' Assigning the preset text raises TextChanged, so a preset that equals a banned entry
            ' already shows the warning and disables OK.
            Me.txtInput.Text = _textInput
            ' Cleared so that a close without OK or Enter returns an empty string instead of the
            ' preset text.
            _textInput = ""
        End If

        'ワーニングラベルのテキストセット set warning label
        If Not String.IsNullOrEmpty(_labelWarning) Then
            Me.lblWarning.Text = _labelWarning
        End If

        'ime mode setting
        Me.txtInput.ImeMode = _txtImeMode

        '空文字の判定(空でも登録を許すかフラグがfalseかつ入力文字列が空の場合
        '登録ボタンはdisabled
        If Not _emptyOKflg And String.IsNullOrEmpty(Me.txtInput.Text) Then
            ' TextChanged does not fire when the box starts empty, so this covers the initial
            ' state; with emptyFlgSet False an empty box cannot be accepted.
            Me.btnOK.Enabled = False
        End If

        'メインテキストボックスにフォーカスセット set focus "textbox" 
        Me.txtInput.Focus()

    End Sub

#End Region

#Region "キー押下時"

    ''' <summary>
    ''' キー押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtInput_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress

        Try

            ' Keys.Enter is 13, the carriage return character, so Enter accepts the entry under
            ' the same rule as the OK button.
            If e.KeyChar = Chr(Keys.Enter) Then
                '登録ボタンの状態から押下可能判定
                If btnOK.Enabled Then
                    '入力文字列受け渡し
                    _textInput = txtInput.Text
                    Me.Close()
                End If

            End If

            '使用禁止のキー判定
            If _banChar.Count < 1 Then
                Exit Sub
            End If

            For i = 0 To _banChar.Count - 1

                If _banChar(i) = e.KeyChar Then
                    ' Marking the key handled stops the banned character from reaching the box.
                    e.Handled = True
                    Exit Sub
                End If

            Next i

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try

    End Sub

#End Region

#Region "入力時"

    ''' <summary>
    ''' テキスト変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged

        Try

            ' Banned characters that come in by pasting, past the key filter, are taken out again.
            If txtInput.Text.IndexOfAny(_banChar) >= 0 Then
                txtInput.Text = String.Concat(txtInput.Text.Split(_banChar))
                txtInput.Select(txtInput.TextLength, 0)
                Exit Sub
            End If

            '登録不可の文字列無し－空でなければOKボタン肯定
            If _banStr.Count < 1 Then
                ' Without banned entries the warning is never shown; when the box is empty and
                ' empty input is allowed, OK keeps its current state.
                If Not String.IsNullOrEmpty(txtInput.Text) Then
                    btnOK.Enabled = True
                ElseIf Not _emptyOKflg Then
                    btnOK.Enabled = False
                End If
                Exit Sub
            End If

            '禁止文字列に一致するなら否定
            For i = 0 To _banStr.Count - 1

                ' Whole-text equality: a banned entry only blocks when the box holds exactly that
                ' string, not when it appears inside longer text.
                If txtInput.Text = _banStr(i) Then
                    btnOK.Enabled = False
                    lblWarning.Visible = True
                    Exit Sub
                End If

            Next i

            '上記禁止文字列のどれにも合致しないならOK
            btnOK.Enabled = True
            lblWarning.Visible = False

            '空文字の判定(空でも登録を許すかフラグがfalseかつ入力文字列が空の場合
            '登録ボタンはdisabled
            If Not _emptyOKflg And String.IsNullOrEmpty(Me.txtInput.Text) Then
                ' Runs after the banned-entry check because that check enables OK; an empty box
                ' must still disable it unless empty input is allowed.
                Me.btnOK.Enabled = False
            End If

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try

    End Sub

#End Region

End Class
