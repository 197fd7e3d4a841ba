<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.閉じる = New System.Windows.Forms.Button()
        Me.印刷 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintPreviewControl1.AutoZoom = False
        Me.PrintPreviewControl1.Location = New System.Drawing.Point(12, 12)
        Me.PrintPreviewControl1.Size = New System.Drawing.Size(776, 640)
        Me.PrintPreviewControl1.Zoom = 0.9R
        Me.PrintPreviewControl1.TabIndex = 0
        '
        '閉じる
        '
        Me.閉じる.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.閉じる.Location = New System.Drawing.Point(12, 662)
        Me.閉じる.Size = New System.Drawing.Size(370, 30)
        Me.閉じる.TabIndex = 2
        Me.閉じる.Text = "閉じる"
        '
        '印刷
        '
        Me.印刷.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.印刷.Location = New System.Drawing.Point(418, 662)
        Me.印刷.Size = New System.Drawing.Size(370, 30)
        Me.印刷.TabIndex = 1
        Me.印刷.Text = "印刷"
        '
        'frmPrint
        '
        Me.ClientSize = New System.Drawing.Size(800, 704)
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Controls.Add(Me.閉じる)
        Me.Controls.Add(Me.印刷)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "印刷"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents 閉じる As System.Windows.Forms.Button
    Friend WithEvents 印刷 As System.Windows.Forms.Button
End Class
