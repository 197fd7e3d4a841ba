Imports System.Linq
Imports WindowsApplication8

Public Class MainWindowTests

    <Fact>
    Public Sub LoadListsTheCompaniesOfTheDatabase()
        ' NewDatabase runs first, so the companies added next are the only rows frmMain lists. The
        ' list is already filled when Show returns.
        NewDatabase()
        AddCompany("山田製作所")
        AddCompany("テスト工業", "２[品名]")
        Dim f As New frmMain()
        f.Show()
        Try
            Assert.Same(f, X_frmMain)
            Assert.Equal("2", f.Label2.Text)
            Assert.Equal(2, f.ListView1.Items.Count)
            ' Sorted by the first letter (column 10), ascending.
            Assert.Equal("テスト工業", f.ListView1.Items(0).Text)
            ' The second argument of AddCompany comes back as the third column (SubItems(2)) of
            ' that company's row.
            Assert.Equal("２[品名]", f.ListView1.Items(0).SubItems(2).Text)
            Assert.Equal(11, f.ListView1.Items(1).SubItems.Count)
            Assert.Equal("master", strMasterPassword)
            Assert.False(f.納期全件.Enabled)
            ' Selecting a row fills the detail labels and enables the per-company commands.
            ' Deselecting it clears the labels and disables the commands again.
            f.ListView1.Items(1).Selected = True
            Assert.Equal("山田製作所", f.GroupBox1.Text)
            Assert.Equal("100-0001", f.Label9.Text)
            Assert.Equal("a@example.jp", f.Label15.Text)
            Assert.True(f.会社削除DToolStripMenuItem1.Enabled And f.納期個別.Enabled And f.在庫.Enabled)
            f.ListView1.Items(1).Selected = False
            Assert.Equal("", f.Label9.Text)
            Assert.False(f.会社変更UToolStripMenuItem.Enabled Or f.在庫.Enabled)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ColumnClickAndOrderSortTheList()
        NewDatabase()
        AddCompany("山田製作所")
        AddCompany("テスト工業")
        AddCompany("青木商店")
        Dim f As New frmMain()
        f.Show()
        Try
            Assert.Equal("昇順", f.ToolStripComboBox1.Text)
            ' The click sorts on column 1 while 昇順 is set. Choosing the combo's second entry then
            ' re-sorts the same column the other way, with no further click.
            Handle(f, "ListView1_ColumnClick", New ColumnClickEventArgs(1))
            Assert.Equal({"山田製作所", "テスト工業", "青木商店"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            f.ToolStripComboBox1.SelectedIndex = 1
            Assert.Equal({"青木商店", "テスト工業", "山田製作所"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Finally
            f.Close()
        End Try
    End Sub

End Class
