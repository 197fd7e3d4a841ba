Imports WindowsApplication8

Public Class CompanyTests

    Private Shared Function MainWindowOn(ByVal strCompany As String) As frmMain
        Dim f As New frmMain()
        f.Show()
        For Each item As ListViewItem In f.ListView1.Items
            item.Selected = item.Text = strCompany
        Next
        Return f
    End Function

    <Fact>
    Public Sub DeleteNeedsTheMasterPasswordThenRemovesTheCompanyEverywhere()
        NewDatabase()
        AddCompany("山田製作所")
        AddCompany("テスト工業")
        Execute("INSERT INTO PartsData(XCompany,XParts) VALUES('山田製作所','ボルト')")
        Dim f As frmMain = MainWindowOn("山田製作所")
        Try
            ' A wrong password is refused and the dialog is cancelled: nothing is deleted.
            Answering(Sub() f.会社削除DToolStripMenuItem.PerformClick(),
                Sub(pw)
                    CType(pw, frmMasterPassword).TextBox1.Text = "wrong"
                    Assert.Equal({"パスワードが違います。"}, Answering(Sub() Handle(pw, "OK_Click"), OK))
                    pw.Close()
                End Sub)
            Assert.Equal(2, f.ListView1.Items.Count)

            Answering(Sub() f.会社削除DToolStripMenuItem.PerformClick(),
                Sub(pw)
                    CType(pw, frmMasterPassword).TextBox1.Text = "master"
                    Handle(pw, "OK_Click")
                End Sub, Yes)
            Assert.Equal(1, f.ListView1.Items.Count)
            Assert.Equal("1", f.Label2.Text)
            Assert.Empty(Rows("SELECT * FROM PartsData"))
            Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
        Finally
            f.Close()
        End Try
    End Sub

End Class
