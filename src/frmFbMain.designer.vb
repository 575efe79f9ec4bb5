Partial Class frmFbMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFbMain))
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.tbcPersonal = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnMyPersonal = New System.Windows.Forms.Button()
        Me.llbProfile = New System.Windows.Forms.LinkLabel()
        Me.txtJob = New System.Windows.Forms.TextBox()
        Me.txtInterest = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.lblJob = New System.Windows.Forms.Label()
        Me.lblInterest = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblJico = New System.Windows.Forms.Label()
        Me.lblBirth = New System.Windows.Forms.Label()
        Me.lblSei = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtJico = New System.Windows.Forms.TextBox()
        Me.txtBirth = New System.Windows.Forms.TextBox()
        Me.txtSei = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.pcbPersonal = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lsvFriends = New System.Windows.Forms.ListView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgvWall = New System.Windows.Forms.DataGridView()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPostClear = New System.Windows.Forms.Button()
        Me.lblSimp = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtHonbun = New System.Windows.Forms.TextBox()
        Me.btnPostSimple = New System.Windows.Forms.Button()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.pnlNewAlbum = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnCnl = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.lblAlbum = New System.Windows.Forms.Label()
        Me.btnCreateAlbum = New System.Windows.Forms.Button()
        Me.cmbAlbum = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblPicPost = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lstPictures = New System.Windows.Forms.ListBox()
        Me.btnPicClear = New System.Windows.Forms.Button()
        Me.picPost = New System.Windows.Forms.PictureBox()
        Me.txtSansho = New System.Windows.Forms.TextBox()
        Me.btnSansho = New System.Windows.Forms.Button()
        Me.btnPicPost = New System.Windows.Forms.Button()
        Me.txtPicComment = New System.Windows.Forms.TextBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.lblNotePost = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnNoteClear = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnNotePost = New System.Windows.Forms.Button()
        Me.txtNoteHonbun = New System.Windows.Forms.TextBox()
        Me.txtNoteTitle = New System.Windows.Forms.TextBox()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.lblLinkPost = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnLinkClear = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnLinkPost = New System.Windows.Forms.Button()
        Me.txtLinkShosai = New System.Windows.Forms.TextBox()
        Me.txtLink = New System.Windows.Forms.TextBox()
        Me.imlFriends = New System.Windows.Forms.ImageList(Me.components)
        Me.btnTemplate = New System.Windows.Forms.Button()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.lblAttention = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbCTemplate = New System.Windows.Forms.ComboBox()
        Me.tmrPages = New System.Windows.Forms.Timer(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbFPages = New System.Windows.Forms.ComboBox()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.tbcPersonal.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.pcbPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgvWall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.pnlNewAlbum.SuspendLayout()
        CType(Me.picPost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLogin
        '
        Me.btnLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnLogin.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLogin.Image = CType(resources.GetObject("btnLogin.Image"), System.Drawing.Image)
        Me.btnLogin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogin.Location = New System.Drawing.Point(3, 13)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(120, 50)
        Me.btnLogin.TabIndex = 0
        Me.btnLogin.Text = "  ログイン"
        Me.btnLogin.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.Location = New System.Drawing.Point(631, 13)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(120, 50)
        Me.btnEnd.TabIndex = 4
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'tbcPersonal
        '
        Me.tbcPersonal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcPersonal.Controls.Add(Me.TabPage1)
        Me.tbcPersonal.Controls.Add(Me.TabPage2)
        Me.tbcPersonal.Controls.Add(Me.TabPage3)
        Me.tbcPersonal.Controls.Add(Me.TabPage5)
        Me.tbcPersonal.Controls.Add(Me.TabPage6)
        Me.tbcPersonal.Controls.Add(Me.TabPage7)
        Me.tbcPersonal.Controls.Add(Me.TabPage8)
        Me.tbcPersonal.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbcPersonal.Location = New System.Drawing.Point(3, 72)
        Me.tbcPersonal.Name = "tbcPersonal"
        Me.tbcPersonal.SelectedIndex = 0
        Me.tbcPersonal.Size = New System.Drawing.Size(755, 487)
        Me.tbcPersonal.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnMyPersonal)
        Me.TabPage1.Controls.Add(Me.llbProfile)
        Me.TabPage1.Controls.Add(Me.txtJob)
        Me.TabPage1.Controls.Add(Me.txtInterest)
        Me.TabPage1.Controls.Add(Me.txtAddress)
        Me.TabPage1.Controls.Add(Me.lblJob)
        Me.TabPage1.Controls.Add(Me.lblInterest)
        Me.TabPage1.Controls.Add(Me.lblAddress)
        Me.TabPage1.Controls.Add(Me.lblJico)
        Me.TabPage1.Controls.Add(Me.lblBirth)
        Me.TabPage1.Controls.Add(Me.lblSei)
        Me.TabPage1.Controls.Add(Me.lblUserName)
        Me.TabPage1.Controls.Add(Me.txtJico)
        Me.TabPage1.Controls.Add(Me.txtBirth)
        Me.TabPage1.Controls.Add(Me.txtSei)
        Me.TabPage1.Controls.Add(Me.txtUserName)
        Me.TabPage1.Controls.Add(Me.pcbPersonal)
        Me.TabPage1.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(747, 457)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "個人情報"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnMyPersonal
        '
        Me.btnMyPersonal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMyPersonal.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMyPersonal.Location = New System.Drawing.Point(6, 401)
        Me.btnMyPersonal.Name = "btnMyPersonal"
        Me.btnMyPersonal.Size = New System.Drawing.Size(135, 50)
        Me.btnMyPersonal.TabIndex = 16
        Me.btnMyPersonal.Text = "自分の情報を見る"
        Me.btnMyPersonal.UseVisualStyleBackColor = True
        '
        'llbProfile
        '
        Me.llbProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llbProfile.AutoSize = True
        Me.llbProfile.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.llbProfile.Location = New System.Drawing.Point(255, 423)
        Me.llbProfile.Name = "llbProfile"
        Me.llbProfile.Size = New System.Drawing.Size(0, 16)
        Me.llbProfile.TabIndex = 17
        '
        'txtJob
        '
        Me.txtJob.Enabled = False
        Me.txtJob.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJob.Location = New System.Drawing.Point(259, 162)
        Me.txtJob.Name = "txtJob"
        Me.txtJob.Size = New System.Drawing.Size(336, 23)
        Me.txtJob.TabIndex = 13
        '
        'txtInterest
        '
        Me.txtInterest.Enabled = False
        Me.txtInterest.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtInterest.Location = New System.Drawing.Point(259, 130)
        Me.txtInterest.Name = "txtInterest"
        Me.txtInterest.Size = New System.Drawing.Size(336, 23)
        Me.txtInterest.TabIndex = 11
        '
        'txtAddress
        '
        Me.txtAddress.Enabled = False
        Me.txtAddress.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(259, 101)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(336, 23)
        Me.txtAddress.TabIndex = 9
        '
        'lblJob
        '
        Me.lblJob.AutoSize = True
        Me.lblJob.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJob.Location = New System.Drawing.Point(213, 165)
        Me.lblJob.Name = "lblJob"
        Me.lblJob.Size = New System.Drawing.Size(40, 16)
        Me.lblJob.TabIndex = 12
        Me.lblJob.Text = "会社"
        '
        'lblInterest
        '
        Me.lblInterest.AutoSize = True
        Me.lblInterest.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInterest.Location = New System.Drawing.Point(213, 133)
        Me.lblInterest.Name = "lblInterest"
        Me.lblInterest.Size = New System.Drawing.Size(40, 16)
        Me.lblInterest.TabIndex = 10
        Me.lblInterest.Text = "興味"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(197, 104)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(56, 16)
        Me.lblAddress.TabIndex = 8
        Me.lblAddress.Text = "現住所"
        '
        'lblJico
        '
        Me.lblJico.AutoSize = True
        Me.lblJico.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJico.Location = New System.Drawing.Point(181, 194)
        Me.lblJico.Name = "lblJico"
        Me.lblJico.Size = New System.Drawing.Size(72, 16)
        Me.lblJico.TabIndex = 14
        Me.lblJico.Text = "自己紹介"
        '
        'lblBirth
        '
        Me.lblBirth.AutoSize = True
        Me.lblBirth.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBirth.Location = New System.Drawing.Point(197, 75)
        Me.lblBirth.Name = "lblBirth"
        Me.lblBirth.Size = New System.Drawing.Size(56, 16)
        Me.lblBirth.TabIndex = 4
        Me.lblBirth.Text = "出身地"
        '
        'lblSei
        '
        Me.lblSei.AutoSize = True
        Me.lblSei.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSei.Location = New System.Drawing.Point(213, 46)
        Me.lblSei.Name = "lblSei"
        Me.lblSei.Size = New System.Drawing.Size(40, 16)
        Me.lblSei.TabIndex = 2
        Me.lblSei.Text = "性別"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(190, 15)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(63, 16)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "ユーザ名"
        '
        'txtJico
        '
        Me.txtJico.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJico.Enabled = False
        Me.txtJico.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJico.Location = New System.Drawing.Point(259, 191)
        Me.txtJico.Multiline = True
        Me.txtJico.Name = "txtJico"
        Me.txtJico.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtJico.Size = New System.Drawing.Size(482, 221)
        Me.txtJico.TabIndex = 15
        '
        'txtBirth
        '
        Me.txtBirth.Enabled = False
        Me.txtBirth.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBirth.Location = New System.Drawing.Point(259, 72)
        Me.txtBirth.Name = "txtBirth"
        Me.txtBirth.Size = New System.Drawing.Size(336, 23)
        Me.txtBirth.TabIndex = 5
        '
        'txtSei
        '
        Me.txtSei.Enabled = False
        Me.txtSei.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSei.Location = New System.Drawing.Point(259, 43)
        Me.txtSei.Name = "txtSei"
        Me.txtSei.Size = New System.Drawing.Size(336, 23)
        Me.txtSei.TabIndex = 3
        '
        'txtUserName
        '
        Me.txtUserName.Enabled = False
        Me.txtUserName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(259, 12)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(336, 23)
        Me.txtUserName.TabIndex = 1
        '
        'pcbPersonal
        '
        Me.pcbPersonal.Location = New System.Drawing.Point(6, 12)
        Me.pcbPersonal.Name = "pcbPersonal"
        Me.pcbPersonal.Size = New System.Drawing.Size(125, 125)
        Me.pcbPersonal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pcbPersonal.TabIndex = 0
        Me.pcbPersonal.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lsvFriends)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(747, 457)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "友達リスト"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lsvFriends
        '
        Me.lsvFriends.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvFriends.Location = New System.Drawing.Point(6, 6)
        Me.lsvFriends.Name = "lsvFriends"
        Me.lsvFriends.Size = New System.Drawing.Size(735, 443)
        Me.lsvFriends.TabIndex = 0
        Me.lsvFriends.UseCompatibleStateImageBehavior = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dgvWall)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(747, 457)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "ウォール"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dgvWall
        '
        Me.dgvWall.AllowUserToOrderColumns = True
        Me.dgvWall.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvWall.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvWall.Location = New System.Drawing.Point(3, 3)
        Me.dgvWall.Name = "dgvWall"
        Me.dgvWall.RowTemplate.Height = 21
        Me.dgvWall.Size = New System.Drawing.Size(741, 451)
        Me.dgvWall.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label1)
        Me.TabPage5.Controls.Add(Me.btnPostClear)
        Me.TabPage5.Controls.Add(Me.lblSimp)
        Me.TabPage5.Controls.Add(Me.Label7)
        Me.TabPage5.Controls.Add(Me.txtHonbun)
        Me.TabPage5.Controls.Add(Me.btnPostSimple)
        Me.TabPage5.Location = New System.Drawing.Point(4, 26)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(747, 457)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "近況投稿"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "本文"
        '
        'btnPostClear
        '
        Me.btnPostClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPostClear.Location = New System.Drawing.Point(494, 399)
        Me.btnPostClear.Name = "btnPostClear"
        Me.btnPostClear.Size = New System.Drawing.Size(120, 50)
        Me.btnPostClear.TabIndex = 4
        Me.btnPostClear.Text = "クリア"
        Me.btnPostClear.UseVisualStyleBackColor = True
        '
        'lblSimp
        '
        Me.lblSimp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSimp.AutoSize = True
        Me.lblSimp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimp.Location = New System.Drawing.Point(662, 16)
        Me.lblSimp.Name = "lblSimp"
        Me.lblSimp.Size = New System.Drawing.Size(58, 16)
        Me.lblSimp.TabIndex = 1
        Me.lblSimp.Text = "0 / 420"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(397, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(222, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "420文字以内で投稿してください。"
        '
        'txtHonbun
        '
        Me.txtHonbun.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHonbun.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHonbun.Location = New System.Drawing.Point(52, 35)
        Me.txtHonbun.Multiline = True
        Me.txtHonbun.Name = "txtHonbun"
        Me.txtHonbun.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHonbun.Size = New System.Drawing.Size(689, 358)
        Me.txtHonbun.TabIndex = 2
        '
        'btnPostSimple
        '
        Me.btnPostSimple.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPostSimple.Location = New System.Drawing.Point(621, 399)
        Me.btnPostSimple.Name = "btnPostSimple"
        Me.btnPostSimple.Size = New System.Drawing.Size(120, 50)
        Me.btnPostSimple.TabIndex = 5
        Me.btnPostSimple.Text = "投稿"
        Me.btnPostSimple.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.pnlNewAlbum)
        Me.TabPage6.Controls.Add(Me.lblAlbum)
        Me.TabPage6.Controls.Add(Me.btnCreateAlbum)
        Me.TabPage6.Controls.Add(Me.cmbAlbum)
        Me.TabPage6.Controls.Add(Me.Label8)
        Me.TabPage6.Controls.Add(Me.Label2)
        Me.TabPage6.Controls.Add(Me.lblPicPost)
        Me.TabPage6.Controls.Add(Me.Label10)
        Me.TabPage6.Controls.Add(Me.lstPictures)
        Me.TabPage6.Controls.Add(Me.btnPicClear)
        Me.TabPage6.Controls.Add(Me.picPost)
        Me.TabPage6.Controls.Add(Me.txtSansho)
        Me.TabPage6.Controls.Add(Me.btnSansho)
        Me.TabPage6.Controls.Add(Me.btnPicPost)
        Me.TabPage6.Controls.Add(Me.txtPicComment)
        Me.TabPage6.Location = New System.Drawing.Point(4, 26)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(747, 457)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "画像投稿"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'pnlNewAlbum
        '
        Me.pnlNewAlbum.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNewAlbum.BackColor = System.Drawing.Color.White
        Me.pnlNewAlbum.Controls.Add(Me.Label16)
        Me.pnlNewAlbum.Controls.Add(Me.TextBox4)
        Me.pnlNewAlbum.Controls.Add(Me.Label15)
        Me.pnlNewAlbum.Controls.Add(Me.TextBox3)
        Me.pnlNewAlbum.Controls.Add(Me.Label13)
        Me.pnlNewAlbum.Controls.Add(Me.TextBox2)
        Me.pnlNewAlbum.Controls.Add(Me.TextBox1)
        Me.pnlNewAlbum.Controls.Add(Me.btnCnl)
        Me.pnlNewAlbum.Controls.Add(Me.Label11)
        Me.pnlNewAlbum.Controls.Add(Me.btnCreate)
        Me.pnlNewAlbum.Location = New System.Drawing.Point(200, 181)
        Me.pnlNewAlbum.Name = "pnlNewAlbum"
        Me.pnlNewAlbum.Size = New System.Drawing.Size(551, 280)
        Me.pnlNewAlbum.TabIndex = 9
        Me.pnlNewAlbum.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(387, 391)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 16)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "ヴぃしｂぇ"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(469, 388)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(238, 23)
        Me.TextBox4.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(387, 366)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(102, 16)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "deathくりぷそん"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(469, 363)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(238, 23)
        Me.TextBox3.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(387, 341)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 16)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "ろけーそん"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(469, 338)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(238, 23)
        Me.TextBox2.TabIndex = 4
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(469, 312)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(238, 23)
        Me.TextBox1.TabIndex = 3
        '
        'btnCnl
        '
        Me.btnCnl.Location = New System.Drawing.Point(554, 501)
        Me.btnCnl.Name = "btnCnl"
        Me.btnCnl.Size = New System.Drawing.Size(94, 48)
        Me.btnCnl.TabIndex = 2
        Me.btnCnl.Text = "キャンセル"
        Me.btnCnl.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(387, 315)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "アルバム名"
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(654, 501)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(94, 48)
        Me.btnCreate.TabIndex = 0
        Me.btnCreate.Text = "作成"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'lblAlbum
        '
        Me.lblAlbum.AutoSize = True
        Me.lblAlbum.Location = New System.Drawing.Point(333, 107)
        Me.lblAlbum.Name = "lblAlbum"
        Me.lblAlbum.Size = New System.Drawing.Size(231, 16)
        Me.lblAlbum.TabIndex = 11
        Me.lblAlbum.Text = "アルバムを選択して投稿してください"
        '
        'btnCreateAlbum
        '
        Me.btnCreateAlbum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreateAlbum.Location = New System.Drawing.Point(665, 125)
        Me.btnCreateAlbum.Name = "btnCreateAlbum"
        Me.btnCreateAlbum.Size = New System.Drawing.Size(76, 33)
        Me.btnCreateAlbum.TabIndex = 10
        Me.btnCreateAlbum.Text = "作成"
        Me.btnCreateAlbum.UseVisualStyleBackColor = True
        Me.btnCreateAlbum.Visible = False
        '
        'cmbAlbum
        '
        Me.cmbAlbum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAlbum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAlbum.FormattingEnabled = True
        Me.cmbAlbum.Location = New System.Drawing.Point(336, 130)
        Me.cmbAlbum.Name = "cmbAlbum"
        Me.cmbAlbum.Size = New System.Drawing.Size(323, 24)
        Me.cmbAlbum.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 170)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 16)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "パス"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 241)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "本文"
        '
        'lblPicPost
        '
        Me.lblPicPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPicPost.AutoSize = True
        Me.lblPicPost.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPicPost.Location = New System.Drawing.Point(662, 219)
        Me.lblPicPost.Name = "lblPicPost"
        Me.lblPicPost.Size = New System.Drawing.Size(58, 16)
        Me.lblPicPost.TabIndex = 4
        Me.lblPicPost.Text = "0 / 420"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(397, 219)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(222, 16)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "420文字以内で投稿してください。"
        '
        'lstPictures
        '
        Me.lstPictures.FormattingEnabled = True
        Me.lstPictures.ItemHeight = 16
        Me.lstPictures.Location = New System.Drawing.Point(162, 6)
        Me.lstPictures.Name = "lstPictures"
        Me.lstPictures.Size = New System.Drawing.Size(150, 148)
        Me.lstPictures.TabIndex = 0
        '
        'btnPicClear
        '
        Me.btnPicClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPicClear.Location = New System.Drawing.Point(494, 399)
        Me.btnPicClear.Name = "btnPicClear"
        Me.btnPicClear.Size = New System.Drawing.Size(120, 50)
        Me.btnPicClear.TabIndex = 6
        Me.btnPicClear.Text = "クリア"
        Me.btnPicClear.UseVisualStyleBackColor = True
        '
        'picPost
        '
        Me.picPost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPost.Location = New System.Drawing.Point(6, 6)
        Me.picPost.Name = "picPost"
        Me.picPost.Size = New System.Drawing.Size(150, 148)
        Me.picPost.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPost.TabIndex = 4
        Me.picPost.TabStop = False
        '
        'txtSansho
        '
        Me.txtSansho.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSansho.Enabled = False
        Me.txtSansho.Location = New System.Drawing.Point(52, 167)
        Me.txtSansho.Name = "txtSansho"
        Me.txtSansho.Size = New System.Drawing.Size(607, 23)
        Me.txtSansho.TabIndex = 1
        '
        'btnSansho
        '
        Me.btnSansho.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSansho.Location = New System.Drawing.Point(665, 161)
        Me.btnSansho.Name = "btnSansho"
        Me.btnSansho.Size = New System.Drawing.Size(76, 33)
        Me.btnSansho.TabIndex = 2
        Me.btnSansho.Text = "参照"
        Me.btnSansho.UseVisualStyleBackColor = True
        '
        'btnPicPost
        '
        Me.btnPicPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPicPost.Location = New System.Drawing.Point(621, 399)
        Me.btnPicPost.Name = "btnPicPost"
        Me.btnPicPost.Size = New System.Drawing.Size(120, 50)
        Me.btnPicPost.TabIndex = 7
        Me.btnPicPost.Text = "投稿"
        Me.btnPicPost.UseVisualStyleBackColor = True
        '
        'txtPicComment
        '
        Me.txtPicComment.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPicComment.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtPicComment.Location = New System.Drawing.Point(52, 238)
        Me.txtPicComment.Multiline = True
        Me.txtPicComment.Name = "txtPicComment"
        Me.txtPicComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPicComment.Size = New System.Drawing.Size(689, 155)
        Me.txtPicComment.TabIndex = 5
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.lblNotePost)
        Me.TabPage7.Controls.Add(Me.Label12)
        Me.TabPage7.Controls.Add(Me.btnNoteClear)
        Me.TabPage7.Controls.Add(Me.Label4)
        Me.TabPage7.Controls.Add(Me.Label3)
        Me.TabPage7.Controls.Add(Me.btnNotePost)
        Me.TabPage7.Controls.Add(Me.txtNoteHonbun)
        Me.TabPage7.Controls.Add(Me.txtNoteTitle)
        Me.TabPage7.Location = New System.Drawing.Point(4, 26)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(747, 457)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Note投稿"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'lblNotePost
        '
        Me.lblNotePost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotePost.AutoSize = True
        Me.lblNotePost.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNotePost.Location = New System.Drawing.Point(662, 153)
        Me.lblNotePost.Name = "lblNotePost"
        Me.lblNotePost.Size = New System.Drawing.Size(58, 16)
        Me.lblNotePost.TabIndex = 3
        Me.lblNotePost.Text = "0 / 420"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(407, 153)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(222, 16)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "420文字以内で投稿してください。"
        '
        'btnNoteClear
        '
        Me.btnNoteClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNoteClear.Location = New System.Drawing.Point(494, 399)
        Me.btnNoteClear.Name = "btnNoteClear"
        Me.btnNoteClear.Size = New System.Drawing.Size(120, 50)
        Me.btnNoteClear.TabIndex = 6
        Me.btnNoteClear.Text = "クリア"
        Me.btnNoteClear.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "本文"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "件名"
        '
        'btnNotePost
        '
        Me.btnNotePost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNotePost.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNotePost.Location = New System.Drawing.Point(621, 399)
        Me.btnNotePost.Name = "btnNotePost"
        Me.btnNotePost.Size = New System.Drawing.Size(120, 50)
        Me.btnNotePost.TabIndex = 7
        Me.btnNotePost.Text = "投稿"
        Me.btnNotePost.UseVisualStyleBackColor = True
        '
        'txtNoteHonbun
        '
        Me.txtNoteHonbun.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNoteHonbun.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNoteHonbun.Location = New System.Drawing.Point(52, 172)
        Me.txtNoteHonbun.Multiline = True
        Me.txtNoteHonbun.Name = "txtNoteHonbun"
        Me.txtNoteHonbun.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNoteHonbun.Size = New System.Drawing.Size(689, 221)
        Me.txtNoteHonbun.TabIndex = 5
        '
        'txtNoteTitle
        '
        Me.txtNoteTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNoteTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNoteTitle.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNoteTitle.Location = New System.Drawing.Point(52, 112)
        Me.txtNoteTitle.Name = "txtNoteTitle"
        Me.txtNoteTitle.Size = New System.Drawing.Size(689, 23)
        Me.txtNoteTitle.TabIndex = 1
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.lblLinkPost)
        Me.TabPage8.Controls.Add(Me.Label14)
        Me.TabPage8.Controls.Add(Me.btnLinkClear)
        Me.TabPage8.Controls.Add(Me.Label6)
        Me.TabPage8.Controls.Add(Me.Label5)
        Me.TabPage8.Controls.Add(Me.btnLinkPost)
        Me.TabPage8.Controls.Add(Me.txtLinkShosai)
        Me.TabPage8.Controls.Add(Me.txtLink)
        Me.TabPage8.Location = New System.Drawing.Point(4, 26)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(747, 457)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "リンク投稿"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'lblLinkPost
        '
        Me.lblLinkPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLinkPost.AutoSize = True
        Me.lblLinkPost.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLinkPost.Location = New System.Drawing.Point(662, 56)
        Me.lblLinkPost.Name = "lblLinkPost"
        Me.lblLinkPost.Size = New System.Drawing.Size(58, 16)
        Me.lblLinkPost.TabIndex = 3
        Me.lblLinkPost.Text = "0 / 420"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(392, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(222, 16)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "420文字以内で投稿してください。"
        '
        'btnLinkClear
        '
        Me.btnLinkClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLinkClear.Location = New System.Drawing.Point(494, 399)
        Me.btnLinkClear.Name = "btnLinkClear"
        Me.btnLinkClear.Size = New System.Drawing.Size(120, 50)
        Me.btnLinkClear.TabIndex = 6
        Me.btnLinkClear.Text = "クリア"
        Me.btnLinkClear.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "本文"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "リンク"
        '
        'btnLinkPost
        '
        Me.btnLinkPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLinkPost.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLinkPost.Location = New System.Drawing.Point(621, 399)
        Me.btnLinkPost.Name = "btnLinkPost"
        Me.btnLinkPost.Size = New System.Drawing.Size(120, 50)
        Me.btnLinkPost.TabIndex = 7
        Me.btnLinkPost.Text = "投稿"
        Me.btnLinkPost.UseVisualStyleBackColor = True
        '
        'txtLinkShosai
        '
        Me.txtLinkShosai.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLinkShosai.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtLinkShosai.Location = New System.Drawing.Point(52, 75)
        Me.txtLinkShosai.Multiline = True
        Me.txtLinkShosai.Name = "txtLinkShosai"
        Me.txtLinkShosai.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLinkShosai.Size = New System.Drawing.Size(689, 318)
        Me.txtLinkShosai.TabIndex = 5
        '
        'txtLink
        '
        Me.txtLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLink.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLink.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtLink.Location = New System.Drawing.Point(52, 16)
        Me.txtLink.Name = "txtLink"
        Me.txtLink.Size = New System.Drawing.Size(689, 23)
        Me.txtLink.TabIndex = 1
        '
        'imlFriends
        '
        Me.imlFriends.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlFriends.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlFriends.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnTemplate
        '
        Me.btnTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnTemplate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTemplate.Location = New System.Drawing.Point(504, 13)
        Me.btnTemplate.Name = "btnTemplate"
        Me.btnTemplate.Size = New System.Drawing.Size(120, 50)
        Me.btnTemplate.TabIndex = 3
        Me.btnTemplate.Text = "テンプレート設定"
        Me.btnTemplate.UseVisualStyleBackColor = False
        '
        'lblAttention
        '
        Me.lblAttention.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAttention.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAttention.ForeColor = System.Drawing.Color.White
        Me.lblAttention.Location = New System.Drawing.Point(128, 15)
        Me.lblAttention.Name = "lblAttention"
        Me.lblAttention.Size = New System.Drawing.Size(369, 22)
        Me.lblAttention.TabIndex = 1
        Me.lblAttention.Text = "@dreamから起動されていないためテンプレート使用不可"
        '
        'cmbCTemplate
        '
        Me.cmbCTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbCTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCTemplate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbCTemplate.FormattingEnabled = True
        Me.cmbCTemplate.Location = New System.Drawing.Point(273, 13)
        Me.cmbCTemplate.Name = "cmbCTemplate"
        Me.cmbCTemplate.Size = New System.Drawing.Size(225, 24)
        Me.cmbCTemplate.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(129, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 22)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "投稿先"
        '
        'cmbFPages
        '
        Me.cmbFPages.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFPages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFPages.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbFPages.FormattingEnabled = True
        Me.cmbFPages.Location = New System.Drawing.Point(198, 39)
        Me.cmbFPages.Name = "cmbFPages"
        Me.cmbFPages.Size = New System.Drawing.Size(300, 24)
        Me.cmbFPages.TabIndex = 7
        '
        'lblTemp
        '
        Me.lblTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTemp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTemp.ForeColor = System.Drawing.Color.White
        Me.lblTemp.Location = New System.Drawing.Point(129, 15)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(147, 22)
        Me.lblTemp.TabIndex = 8
        Me.lblTemp.Text = "テンプレートファイル名"
        '
        'frmFbMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(763, 563)
        Me.Controls.Add(Me.cmbFPages)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbCTemplate)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnTemplate)
        Me.Controls.Add(Me.tbcPersonal)
        Me.Controls.Add(Me.btnLogin)
        Me.Controls.Add(Me.lblTemp)
        Me.Controls.Add(Me.lblAttention)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(779, 584)
        Me.Name = "frmFbMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "＠dream - FaceBook投稿機能"
        Me.tbcPersonal.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.pcbPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dgvWall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.pnlNewAlbum.ResumeLayout(False)
        Me.pnlNewAlbum.PerformLayout()
        CType(Me.picPost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
