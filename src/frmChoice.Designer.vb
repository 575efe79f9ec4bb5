<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChoice
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnChoice = New System.Windows.Forms.Button()
        Me.lsvFPage = New System.Windows.Forms.ListView()
        Me.imlFPage = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'btnChoice
        '
        Me.btnChoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChoice.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnChoice.Location = New System.Drawing.Point(364, 217)
        Me.btnChoice.Name = "btnChoice"
        Me.btnChoice.Size = New System.Drawing.Size(92, 36)
        Me.btnChoice.TabIndex = 2
        Me.btnChoice.Text = "選択"
        Me.btnChoice.UseVisualStyleBackColor = True
        '
        'lsvFPage
        '
        Me.lsvFPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lsvFPage.Location = New System.Drawing.Point(7, 18)
        Me.lsvFPage.MultiSelect = False
        Me.lsvFPage.Name = "lsvFPage"
        Me.lsvFPage.ShowItemToolTips = True
        Me.lsvFPage.Size = New System.Drawing.Size(449, 193)
        Me.lsvFPage.TabIndex = 3
        Me.lsvFPage.UseCompatibleStateImageBehavior = False
        '
        'imlFPage
        '
        Me.imlFPage.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlFPage.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlFPage.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmChoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 265)
        Me.Controls.Add(Me.lsvFPage)
        Me.Controls.Add(Me.btnChoice)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChoice"
        Me.Text = "facebookページ選択画面"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnChoice As System.Windows.Forms.Button
    Friend WithEvents lsvFPage As System.Windows.Forms.ListView
    Friend WithEvents imlFPage As System.Windows.Forms.ImageList
End Class
