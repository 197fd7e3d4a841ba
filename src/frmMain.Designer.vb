<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.会社登録IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.会社変更UToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.会社削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.会社登録IToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.会社変更UToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.会社削除DToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.会社名 = New System.Windows.Forms.ColumnHeader()
        Me.No = New System.Windows.Forms.ColumnHeader()
        Me.リンク = New System.Windows.Forms.ColumnHeader()
        Me.郵便番号 = New System.Windows.Forms.ColumnHeader()
        Me.住所1 = New System.Windows.Forms.ColumnHeader()
        Me.住所2 = New System.Windows.Forms.ColumnHeader()
        Me.住所3 = New System.Windows.Forms.ColumnHeader()
        Me.TEL = New System.Windows.Forms.ColumnHeader()
        Me.FAX = New System.Windows.Forms.ColumnHeader()
        Me.Mail = New System.Windows.Forms.ColumnHeader()
        Me.頭文字 = New System.Windows.Forms.ColumnHeader()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.納期個別 = New System.Windows.Forms.Button()
        Me.納期全件 = New System.Windows.Forms.Button()
        Me.在庫 = New System.Windows.Forms.Button()
        Me.閉じる = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.編集EToolStripMenuItem, Me.ToolStripComboBox1, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 27)
        Me.MenuStrip1.TabIndex = 0
        '
        '編集EToolStripMenuItem
        '
        Me.編集EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.会社登録IToolStripMenuItem, Me.会社変更UToolStripMenuItem, Me.会社削除DToolStripMenuItem})
        Me.編集EToolStripMenuItem.Name = "編集EToolStripMenuItem"
        Me.編集EToolStripMenuItem.Text = "編集(&E)"
        Me.会社登録IToolStripMenuItem.Name = "会社登録IToolStripMenuItem"
        Me.会社登録IToolStripMenuItem.Text = "会社登録(&I)"
        Me.会社変更UToolStripMenuItem.Enabled = False
        Me.会社変更UToolStripMenuItem.Name = "会社変更UToolStripMenuItem"
        Me.会社変更UToolStripMenuItem.Text = "会社変更(&U)"
        Me.会社削除DToolStripMenuItem.Enabled = False
        Me.会社削除DToolStripMenuItem.Name = "会社削除DToolStripMenuItem"
        Me.会社削除DToolStripMenuItem.Text = "会社削除(&D)"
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
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.会社登録IToolStripMenuItem1, Me.会社変更UToolStripMenuItem1, Me.会社削除DToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.会社登録IToolStripMenuItem1.Name = "会社登録IToolStripMenuItem1"
        Me.会社登録IToolStripMenuItem1.Text = "会社登録(&I)"
        Me.会社変更UToolStripMenuItem1.Enabled = False
        Me.会社変更UToolStripMenuItem1.Name = "会社変更UToolStripMenuItem1"
        Me.会社変更UToolStripMenuItem1.Text = "会社変更(&U)"
        Me.会社削除DToolStripMenuItem1.Enabled = False
        Me.会社削除DToolStripMenuItem1.Name = "会社削除DToolStripMenuItem1"
        Me.会社削除DToolStripMenuItem1.Text = "会社削除(&D)"
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.会社名, Me.No, Me.リンク, Me.郵便番号, Me.住所1, Me.住所2, Me.住所3, Me.TEL, Me.FAX, Me.Mail, Me.頭文字})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(12, 56)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(876, 300)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.会社名.Text = "会社名"
        Me.会社名.Width = 200
        Me.No.Text = "No"
        Me.No.Width = 40
        Me.リンク.Text = "リンク"
        Me.リンク.Width = 100
        Me.郵便番号.Text = "郵便番号"
        Me.郵便番号.Width = 70
        Me.住所1.Text = "住所1"
        Me.住所1.Width = 150
        Me.住所2.Text = "住所2"
        Me.住所2.Width = 100
        Me.住所3.Text = "住所3"
        Me.住所3.Width = 100
        Me.TEL.Text = "TEL"
        Me.TEL.Width = 100
        Me.FAX.Text = "FAX"
        Me.FAX.Width = 100
        Me.Mail.Text = "Mail"
        Me.Mail.Width = 150
        Me.頭文字.Text = "頭文字"
        Me.頭文字.Width = 50
        '
        'Label1, Label2
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "会社数"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(70, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "0"
        '
        'GroupBox1: the selected company's 郵便番号, 住所1-3, TEL, FAX and Mail in Label9-15
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 362)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(600, 130)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 20)
        Me.Label9.Name = "Label9"
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 40)
        Me.Label10.Name = "Label10"
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 60)
        Me.Label11.Name = "Label11"
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 80)
        Me.Label12.Name = "Label12"
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(300, 20)
        Me.Label13.Name = "Label13"
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(300, 40)
        Me.Label14.Name = "Label14"
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(300, 60)
        Me.Label15.Name = "Label15"
        '
        'Buttons
        '
        Me.納期個別.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.納期個別.Enabled = False
        Me.納期個別.Location = New System.Drawing.Point(628, 370)
        Me.納期個別.Name = "納期個別"
        Me.納期個別.Size = New System.Drawing.Size(125, 30)
        Me.納期個別.TabIndex = 3
        Me.納期個別.Text = "納期個別"
        Me.納期全件.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.納期全件.Enabled = False
        Me.納期全件.Location = New System.Drawing.Point(763, 370)
        Me.納期全件.Name = "納期全件"
        Me.納期全件.Size = New System.Drawing.Size(125, 30)
        Me.納期全件.TabIndex = 4
        Me.納期全件.Text = "納期全件"
        Me.在庫.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.在庫.Enabled = False
        Me.在庫.Location = New System.Drawing.Point(628, 410)
        Me.在庫.Name = "在庫"
        Me.在庫.Size = New System.Drawing.Size(125, 30)
        Me.在庫.TabIndex = 5
        Me.在庫.Text = "在庫"
        Me.閉じる.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.閉じる.Location = New System.Drawing.Point(763, 462)
        Me.閉じる.Name = "閉じる"
        Me.閉じる.Size = New System.Drawing.Size(125, 30)
        Me.閉じる.TabIndex = 6
        Me.閉じる.Text = "閉じる"
        '
        'Timer1: looks every few seconds whether today's backup is due
        '
        Me.Timer1.Interval = 5000
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(900, 504)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.納期個別)
        Me.Controls.Add(Me.納期全件)
        Me.Controls.Add(Me.在庫)
        Me.Controls.Add(Me.閉じる)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "会社管理"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 編集EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 会社登録IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 会社変更UToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 会社削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 会社登録IToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 会社変更UToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 会社削除DToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents 会社名 As System.Windows.Forms.ColumnHeader
    Friend WithEvents No As System.Windows.Forms.ColumnHeader
    Friend WithEvents リンク As System.Windows.Forms.ColumnHeader
    Friend WithEvents 郵便番号 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 住所1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 住所2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 住所3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TEL As System.Windows.Forms.ColumnHeader
    Friend WithEvents FAX As System.Windows.Forms.ColumnHeader
    Friend WithEvents Mail As System.Windows.Forms.ColumnHeader
    Friend WithEvents 頭文字 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents 納期個別 As System.Windows.Forms.Button
    Friend WithEvents 納期全件 As System.Windows.Forms.Button
    Friend WithEvents 在庫 As System.Windows.Forms.Button
    Friend WithEvents 閉じる As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
