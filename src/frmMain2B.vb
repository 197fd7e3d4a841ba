' Declares the designer-managed half of a Windows Forms window: its controls and the constructor
' that builds them. It also overrides disposal so the designer's component container is released
' along with the form. Every control is declared WithEvents, so handler methods in the class can
' bind to them through Handles clauses. The StreamWriter field is the only member not tied to the
' designer.
Imports System.IO       'フォルダを使うために必要

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain2B
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field below stays
    ''' Nothing until it assigns them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form disposal run even if disposing the container
        ' throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects must
            ' not be touched. The container stays Nothing if no designer component needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposal releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets assigning a new instance to these fields move the Handles-bound event wiring
    ''' to that instance automatically.
    ''' </summary>
    Friend WithEvents 編集EToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期登録IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期変更UToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期削除DToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents AutoNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents 会社名 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 品名 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 図番 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 納期 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 注文数 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期印刷PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 閉じる As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents 在庫 As System.Windows.Forms.Button
    Friend WithEvents 完在庫 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 未在庫 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 納期印刷納期切れRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期印刷2日前YToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 納期印刷納期切れ2日前ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 備考 As System.Windows.Forms.ColumnHeader
    Friend WithEvents リンク As System.Windows.Forms.ColumnHeader
    Friend WithEvents 納品数 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 単価 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 合計金額 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 状態 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents 状態SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 備考チェック As System.Windows.Forms.ColumnHeader
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents クリア As System.Windows.Forms.Button
    Friend WithEvents 検索 As System.Windows.Forms.Button
    ''' <summary>
    ''' ListView2 gets its own set of column headers, with names ending in an underscore so they do
    ''' not clash with the fields of the first list's columns.
    ''' </summary>
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents 状態_ As System.Windows.Forms.ColumnHeader
    Friend WithEvents 納期_ As System.Windows.Forms.ColumnHeader
    Friend WithEvents 出荷日_ As System.Windows.Forms.ColumnHeader
    Friend WithEvents 注文数_ As System.Windows.Forms.ColumnHeader
    Friend WithEvents 単価_ As System.Windows.Forms.ColumnHeader
    Friend WithEvents 合計金額_ As System.Windows.Forms.ColumnHeader
    Friend WithEvents 画像1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents 画像_ As System.Windows.Forms.Button
    Friend WithEvents 画像2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripComboBox3 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The writer is shared by the class's methods rather than opened per call. Buffered text
    ''' reaches the file only when it is flushed or closed, so whatever opens it must also close it.
    ''' </summary>
    Dim TextFile As StreamWriter                                    'ファイル書き込み

End Class
