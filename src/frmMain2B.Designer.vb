Partial Class frmMain2B
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain2B))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.状態SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期印刷PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期印刷納期切れRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期印刷2日前YToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期印刷納期切れ2日前ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期登録IToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期変更UToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox3 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.編集EToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期登録IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期変更UToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.納期削除DToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.状態 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.会社名 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.品名 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.図番 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.納期 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.注文数 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.納品数 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.単価 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.合計金額 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.完在庫 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.未在庫 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.備考 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.リンク = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AutoNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.備考チェック = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.画像1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.画像2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.閉じる = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.在庫 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.クリア = New System.Windows.Forms.Button()
        Me.検索 = New System.Windows.Forms.Button()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.状態_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.納期_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.出荷日_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.注文数_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.単価_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.合計金額_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.画像_ = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox2, Me.状態SToolStripMenuItem, Me.ToolStripComboBox1, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.編集EToolStripMenuItem, Me.ToolStripComboBox3, Me.ToolStripMenuItem3})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1186, 30)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripComboBox2
        '
        Me.ToolStripComboBox2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox2.Items.AddRange(New Object() {"未納", "完納", "全て"})
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        Me.ToolStripComboBox2.Size = New System.Drawing.Size(121, 26)
        '
        '状態SToolStripMenuItem
        '
        Me.状態SToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.状態SToolStripMenuItem.Name = "状態SToolStripMenuItem"
        Me.状態SToolStripMenuItem.Size = New System.Drawing.Size(44, 26)
        Me.状態SToolStripMenuItem.Text = "状態"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"昇順", "降順"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(68, 26)
        Me.ToolStripMenuItem1.Text = "並び替え"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.納期印刷PToolStripMenuItem, Me.納期印刷納期切れRToolStripMenuItem, Me.納期印刷2日前YToolStripMenuItem, Me.納期印刷納期切れ2日前ToolStripMenuItem})
        Me.ToolStripMenuItem2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(85, 26)
        Me.ToolStripMenuItem2.Text = "ファイル(&F)"
        '
        '納期印刷PToolStripMenuItem
        '
        Me.納期印刷PToolStripMenuItem.Enabled = False
        Me.納期印刷PToolStripMenuItem.Name = "納期印刷PToolStripMenuItem"
        Me.納期印刷PToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.納期印刷PToolStripMenuItem.Text = "納期印刷(&P)"
        '
        '納期印刷納期切れRToolStripMenuItem
        '
        Me.納期印刷納期切れRToolStripMenuItem.Enabled = False
        Me.納期印刷納期切れRToolStripMenuItem.Name = "納期印刷納期切れRToolStripMenuItem"
        Me.納期印刷納期切れRToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.納期印刷納期切れRToolStripMenuItem.Text = "納期印刷[納期切れ](&R)"
        '
        '納期印刷2日前YToolStripMenuItem
        '
        Me.納期印刷2日前YToolStripMenuItem.Enabled = False
        Me.納期印刷2日前YToolStripMenuItem.Name = "納期印刷2日前YToolStripMenuItem"
        Me.納期印刷2日前YToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.納期印刷2日前YToolStripMenuItem.Text = "納期印刷[2日前](&Y)"
        '
        '納期印刷納期切れ2日前ToolStripMenuItem
        '
        Me.納期印刷納期切れ2日前ToolStripMenuItem.Enabled = False
        Me.納期印刷納期切れ2日前ToolStripMenuItem.Name = "納期印刷納期切れ2日前ToolStripMenuItem"
        Me.納期印刷納期切れ2日前ToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.納期印刷納期切れ2日前ToolStripMenuItem.Text = "納期印刷[納期切れ+2日前](&S)"
        '
        '編集EToolStripMenuItem
        '
        Me.編集EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.納期登録IToolStripMenuItem1, Me.納期変更UToolStripMenuItem, Me.納期削除DToolStripMenuItem})
        Me.編集EToolStripMenuItem.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.編集EToolStripMenuItem.Name = "編集EToolStripMenuItem"
        Me.編集EToolStripMenuItem.Size = New System.Drawing.Size(61, 26)
        Me.編集EToolStripMenuItem.Text = "編集(&E)"
        '
        '納期登録IToolStripMenuItem1
        '
        Me.納期登録IToolStripMenuItem1.Name = "納期登録IToolStripMenuItem1"
        Me.納期登録IToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.納期登録IToolStripMenuItem1.Text = "納期登録(&I)"
        '
        '納期変更UToolStripMenuItem
        '
        Me.納期変更UToolStripMenuItem.Enabled = False
        Me.納期変更UToolStripMenuItem.Name = "納期変更UToolStripMenuItem"
        Me.納期変更UToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.納期変更UToolStripMenuItem.Text = "納期変更(&U)"
        '
        '納期削除DToolStripMenuItem
        '
        Me.納期削除DToolStripMenuItem.Enabled = False
        Me.納期削除DToolStripMenuItem.Name = "納期削除DToolStripMenuItem"
        Me.納期削除DToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.納期削除DToolStripMenuItem.Text = "納期削除(&D)"
        '
        'ToolStripComboBox3
        '
        Me.ToolStripComboBox3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox3.Enabled = False
        Me.ToolStripComboBox3.Name = "ToolStripComboBox3"
        Me.ToolStripComboBox3.Size = New System.Drawing.Size(121, 26)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(56, 26)
        Me.ToolStripMenuItem3.Text = "ページ"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.編集EToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(118, 26)
        '
        '編集EToolStripMenuItem1
        '
        Me.編集EToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.納期登録IToolStripMenuItem, Me.納期変更UToolStripMenuItem1, Me.納期削除DToolStripMenuItem1})
        Me.編集EToolStripMenuItem1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.編集EToolStripMenuItem1.Name = "編集EToolStripMenuItem1"
        Me.編集EToolStripMenuItem1.Size = New System.Drawing.Size(117, 22)
        Me.編集EToolStripMenuItem1.Text = "編集(&E)"
        '
        '納期登録IToolStripMenuItem
        '
        Me.納期登録IToolStripMenuItem.Name = "納期登録IToolStripMenuItem"
        Me.納期登録IToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.納期登録IToolStripMenuItem.Text = "納期登録(&I)"
        '
        '納期変更UToolStripMenuItem1
        '
        Me.納期変更UToolStripMenuItem1.Enabled = False
        Me.納期変更UToolStripMenuItem1.Name = "納期変更UToolStripMenuItem1"
        Me.納期変更UToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.納期変更UToolStripMenuItem1.Text = "納期変更(&U)"
        '
        '納期削除DToolStripMenuItem1
        '
        Me.納期削除DToolStripMenuItem1.Enabled = False
        Me.納期削除DToolStripMenuItem1.Name = "納期削除DToolStripMenuItem1"
        Me.納期削除DToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.納期削除DToolStripMenuItem1.Text = "納期削除(&D)"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.状態, Me.会社名, Me.品名, Me.図番, Me.納期, Me.注文数, Me.納品数, Me.単価, Me.合計金額, Me.完在庫, Me.未在庫, Me.備考, Me.リンク, Me.AutoNo, Me.備考チェック, Me.画像1, Me.画像2})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(12, 87)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(1160, 337)
        Me.ListView1.TabIndex = 5
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        '状態
        '
        Me.状態.Text = "状態"
        '
        '会社名
        '
        Me.会社名.Text = "会社名"
        Me.会社名.Width = 205
        '
        '品名
        '
        Me.品名.Text = "品名"
        Me.品名.Width = 200
        '
        '図番
        '
        Me.図番.Text = "図番"
        Me.図番.Width = 140
        '
        '納期
        '
        Me.納期.Text = "納期"
        Me.納期.Width = 80
        '
        '注文数
        '
        Me.注文数.Text = "注文数"
        Me.注文数.Width = 80
        '
        '納品数
        '
        Me.納品数.Text = "納品数"
        Me.納品数.Width = 80
        '
        '単価
        '
        Me.単価.Text = "単価"
        '
        '合計金額
        '
        Me.合計金額.Text = "合計金額"
        Me.合計金額.Width = 80
        '
        '完在庫
        '
        Me.完在庫.Text = "在庫[完]"
        '
        '未在庫
        '
        Me.未在庫.Text = "在庫[未]"
        '
        '備考
        '
        Me.備考.Text = "備考"
        Me.備考.Width = 0
        '
        'リンク
        '
        Me.リンク.Text = "リンク"
        Me.リンク.Width = 0
        '
        'AutoNo
        '
        Me.AutoNo.Text = "AutoNo"
        Me.AutoNo.Width = 0
        '
        '備考チェック
        '
        Me.備考チェック.Text = "備考"
        '
        '画像1
        '
        Me.画像1.Text = "画像1"
        Me.画像1.Width = 0
        '
        '画像2
        '
        Me.画像2.Text = "画像2"
        Me.画像2.Width = 0
        '
        '閉じる
        '
        Me.閉じる.Location = New System.Drawing.Point(12, 568)
        Me.閉じる.Name = "閉じる"
        Me.閉じる.Size = New System.Drawing.Size(1160, 23)
        Me.閉じる.TabIndex = 7
        Me.閉じる.Text = "閉じる"
        Me.閉じる.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(203, 430)
        Me.RichTextBox1.MaxLength = 250
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(428, 132)
        Me.RichTextBox1.TabIndex = 6
        Me.RichTextBox1.Text = ""
        '
        '在庫
        '
        Me.在庫.Enabled = False
        Me.在庫.Location = New System.Drawing.Point(1000, 61)
        Me.在庫.Name = "在庫"
        Me.在庫.Size = New System.Drawing.Size(172, 20)
        Me.在庫.TabIndex = 4
        Me.在庫.Text = "在庫"
        Me.在庫.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"会社名", "品名", "図番"})
        Me.ComboBox1.Location = New System.Drawing.Point(12, 62)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(103, 20)
        Me.ComboBox1.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox1.Location = New System.Drawing.Point(121, 63)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(474, 19)
        Me.TextBox1.TabIndex = 1
        '
        'クリア
        '
        Me.クリア.Location = New System.Drawing.Point(795, 61)
        Me.クリア.Name = "クリア"
        Me.クリア.Size = New System.Drawing.Size(189, 20)
        Me.クリア.TabIndex = 3
        Me.クリア.Text = "クリア"
        Me.クリア.UseVisualStyleBackColor = True
        '
        '検索
        '
        Me.検索.Location = New System.Drawing.Point(601, 61)
        Me.検索.Name = "検索"
        Me.検索.Size = New System.Drawing.Size(189, 20)
        Me.検索.TabIndex = 2
        Me.検索.Text = "検索"
        Me.検索.UseVisualStyleBackColor = True
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.状態_, Me.納期_, Me.出荷日_, Me.注文数_, Me.単価_, Me.合計金額_})
        Me.ListView2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListView2.FullRowSelect = True
        Me.ListView2.HideSelection = False
        Me.ListView2.Location = New System.Drawing.Point(637, 430)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.ShowItemToolTips = True
        Me.ListView2.Size = New System.Drawing.Size(535, 132)
        Me.ListView2.TabIndex = 8
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        '状態_
        '
        Me.状態_.Text = "状態"
        '
        '納期_
        '
        Me.納期_.Text = "納期"
        Me.納期_.Width = 95
        '
        '出荷日_
        '
        Me.出荷日_.Text = "出荷日"
        Me.出荷日_.Width = 95
        '
        '注文数_
        '
        Me.注文数_.Text = "注文数"
        Me.注文数_.Width = 95
        '
        '単価_
        '
        Me.単価_.Text = "単価"
        Me.単価_.Width = 70
        '
        '合計金額_
        '
        Me.合計金額_.Text = "合計金額"
        Me.合計金額_.Width = 90
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(12, 430)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(185, 103)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        '画像_
        '
        Me.画像_.Enabled = False
        Me.画像_.Location = New System.Drawing.Point(12, 539)
        Me.画像_.Name = "画像_"
        Me.画像_.Size = New System.Drawing.Size(185, 23)
        Me.画像_.TabIndex = 10
        Me.画像_.Text = "画像"
        Me.画像_.UseVisualStyleBackColor = True
        '
        'frmMain2B
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1186, 603)
        Me.Controls.Add(Me.画像_)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.クリア)
        Me.Controls.Add(Me.検索)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.在庫)
        Me.Controls.Add(Me.閉じる)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain2B"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 編集EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期登録IToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期変更UToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip

End Class
