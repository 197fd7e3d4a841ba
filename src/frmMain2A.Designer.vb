<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain2A
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫印刷IToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫印刷保管場所無PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫登録IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫変更UToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.画像登録GToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.在庫登録IToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫変更UToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫削除DToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.画像登録GToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.No = New System.Windows.Forms.ColumnHeader()
        Me.品名 = New System.Windows.Forms.ColumnHeader()
        Me.図番 = New System.Windows.Forms.ColumnHeader()
        Me.完 = New System.Windows.Forms.ColumnHeader()
        Me.未 = New System.Windows.Forms.ColumnHeader()
        Me.保管場所 = New System.Windows.Forms.ColumnHeader()
        Me.日付 = New System.Windows.Forms.ColumnHeader()
        Me.備考 = New System.Windows.Forms.ColumnHeader()
        Me.画像1 = New System.Windows.Forms.ColumnHeader()
        Me.備考チェック = New System.Windows.Forms.ColumnHeader()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.画像 = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.閉じる = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.編集EToolStripMenuItem, Me.ToolStripComboBox1, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 27)
        Me.MenuStrip1.TabIndex = 0
        '
        'ToolStripMenuItem2: printing, enabled while the list has rows
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.在庫印刷IToolStripMenuItem3, Me.在庫印刷保管場所無PToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Text = "ファイル(&F)"
        Me.在庫印刷IToolStripMenuItem3.Enabled = False
        Me.在庫印刷IToolStripMenuItem3.Name = "在庫印刷IToolStripMenuItem3"
        Me.在庫印刷IToolStripMenuItem3.Text = "在庫印刷(&I)"
        Me.在庫印刷保管場所無PToolStripMenuItem.Enabled = False
        Me.在庫印刷保管場所無PToolStripMenuItem.Name = "在庫印刷保管場所無PToolStripMenuItem"
        Me.在庫印刷保管場所無PToolStripMenuItem.Text = "在庫印刷[保管場所無](&P)"
        '
        '編集EToolStripMenuItem
        '
        Me.編集EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.在庫登録IToolStripMenuItem, Me.在庫変更UToolStripMenuItem, Me.在庫削除DToolStripMenuItem, Me.画像登録GToolStripMenuItem})
        Me.編集EToolStripMenuItem.Name = "編集EToolStripMenuItem"
        Me.編集EToolStripMenuItem.Text = "編集(&E)"
        Me.在庫登録IToolStripMenuItem.Name = "在庫登録IToolStripMenuItem"
        Me.在庫登録IToolStripMenuItem.Text = "在庫登録(&I)"
        Me.在庫変更UToolStripMenuItem.Enabled = False
        Me.在庫変更UToolStripMenuItem.Name = "在庫変更UToolStripMenuItem"
        Me.在庫変更UToolStripMenuItem.Text = "在庫変更(&U)"
        Me.在庫削除DToolStripMenuItem.Enabled = False
        Me.在庫削除DToolStripMenuItem.Name = "在庫削除DToolStripMenuItem"
        Me.在庫削除DToolStripMenuItem.Text = "在庫削除(&D)"
        Me.画像登録GToolStripMenuItem.Name = "画像登録GToolStripMenuItem"
        Me.画像登録GToolStripMenuItem.Text = "画像登録(&G)"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"昇順", "降順"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 23)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "並び替え"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.在庫登録IToolStripMenuItem1, Me.在庫変更UToolStripMenuItem1, Me.在庫削除DToolStripMenuItem1, Me.画像登録GToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.在庫登録IToolStripMenuItem1.Name = "在庫登録IToolStripMenuItem1"
        Me.在庫登録IToolStripMenuItem1.Text = "在庫登録(&I)"
        Me.在庫変更UToolStripMenuItem1.Enabled = False
        Me.在庫変更UToolStripMenuItem1.Name = "在庫変更UToolStripMenuItem1"
        Me.在庫変更UToolStripMenuItem1.Text = "在庫変更(&U)"
        Me.在庫削除DToolStripMenuItem1.Enabled = False
        Me.在庫削除DToolStripMenuItem1.Name = "在庫削除DToolStripMenuItem1"
        Me.在庫削除DToolStripMenuItem1.Text = "在庫削除(&D)"
        Me.画像登録GToolStripMenuItem1.Name = "画像登録GToolStripMenuItem1"
        Me.画像登録GToolStripMenuItem1.Text = "画像登録(&G)"
        '
        'ListView1: the 10 columns the stock dialogs rebuild; 備考 and 画像1 are read, not shown
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.No, Me.品名, Me.図番, Me.完, Me.未, Me.保管場所, Me.日付, Me.備考, Me.画像1, Me.備考チェック})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(12, 34)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(876, 322)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.No.Text = "No"
        Me.No.Width = 40
        Me.品名.Text = "品名"
        Me.品名.Width = 200
        Me.図番.Text = "図番"
        Me.図番.Width = 140
        Me.完.Text = "完"
        Me.完.Width = 70
        Me.未.Text = "未"
        Me.未.Width = 70
        Me.保管場所.Text = "保管場所"
        Me.保管場所.Width = 140
        Me.日付.Text = "日付"
        Me.日付.Width = 140
        Me.備考.Text = "備考"
        Me.備考.Width = 0
        Me.画像1.Text = "画像"
        Me.画像1.Width = 0
        Me.備考チェック.Text = "備考"
        Me.備考チェック.Width = 50
        '
        'PictureBox1 and 画像: the picture of the selected row's 保管場所
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(12, 362)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(185, 96)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabStop = False
        Me.画像.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.画像.Enabled = False
        Me.画像.Location = New System.Drawing.Point(12, 464)
        Me.画像.Name = "画像"
        Me.画像.Size = New System.Drawing.Size(185, 30)
        Me.画像.TabIndex = 2
        Me.画像.Text = "画像"
        '
        'RichTextBox1: the selected row's 備考
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Location = New System.Drawing.Point(203, 362)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(554, 132)
        Me.RichTextBox1.TabIndex = 3
        Me.RichTextBox1.Text = ""
        '
        '閉じる
        '
        Me.閉じる.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.閉じる.Location = New System.Drawing.Point(763, 464)
        Me.閉じる.Name = "閉じる"
        Me.閉じる.Size = New System.Drawing.Size(125, 30)
        Me.閉じる.TabIndex = 4
        Me.閉じる.Text = "閉じる"
        '
        'frmMain2A
        '
        Me.ClientSize = New System.Drawing.Size(900, 506)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.画像)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.閉じる)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain2A"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "在庫"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 在庫印刷IToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 在庫印刷保管場所無PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 在庫登録IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 在庫変更UToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 在庫削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 画像登録GToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 在庫登録IToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 在庫変更UToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 在庫削除DToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 画像登録GToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents No As System.Windows.Forms.ColumnHeader
    Friend WithEvents 品名 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 図番 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 完 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 未 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 保管場所 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 日付 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 備考 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 画像1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 備考チェック As System.Windows.Forms.ColumnHeader
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents 画像 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents 閉じる As System.Windows.Forms.Button
End Class
