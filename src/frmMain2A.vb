Public Class frmMain2A
    Inherits System.Windows.Forms.Form
    Friend WithEvents ListView1 As New ListView
    Friend WithEvents PictureBox1 As New PictureBox
    Friend WithEvents RichTextBox1 As New RichTextBox
    Friend WithEvents ToolStripComboBox1 As New ToolStripComboBox
    Friend WithEvents 在庫削除DToolStripMenuItem As New ToolStripMenuItem
    Friend WithEvents 在庫削除DToolStripMenuItem1 As New ToolStripMenuItem
    Friend WithEvents 在庫印刷IToolStripMenuItem3 As New ToolStripMenuItem
    Friend WithEvents 在庫印刷保管場所無PToolStripMenuItem As New ToolStripMenuItem
    Friend WithEvents 在庫変更UToolStripMenuItem As New ToolStripMenuItem
    Friend WithEvents 在庫変更UToolStripMenuItem1 As New ToolStripMenuItem
    Friend WithEvents 画像 As New Button
End Class
