Imports WindowsApplication8

Public Class MainWindowTests

    <Fact>
    Public Sub LoadListsTheCompaniesOfTheDatabase()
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
            Assert.Equal("２[品名]", f.ListView1.Items(0).SubItems(2).Text)
            Assert.Equal(11, f.ListView1.Items(1).SubItems.Count)
            Assert.Equal("master", strMasterPassword)
            Assert.False(f.納期全件.Enabled)
        Finally
            f.Close()
        End Try
    End Sub

End Class
