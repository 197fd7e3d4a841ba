Imports System.IO
Imports WindowsApplication8

''' <summary>
''' Runs frmMain's company jobs as a user starts them: deleting behind the master password,
''' registering with an address looked up by postal number, changing the link, meeting another PC's
''' edit lock, and the daily backup on Timer1. Each test starts from NewDatabase, opens frmMain by
''' MainWindowOn and closes it in Finally. Every dialog and message box is met inside Answering.
''' EDitData's XEditCheck and intBackupTimerCheck are read to see that the lock and the backup timer
''' switch while a dialog is open and switch back after it.
''' </summary>
Public Class CompanyTests

    ''' <summary>
    ''' Shows a new frmMain and selects every row whose name equals strCompany, deselecting the
    ''' rest. Nothing is passed only where no company exists yet. VB compares Nothing as equal to an
    ''' empty string, so a row with an empty name would still be selected.
    ''' </summary>
    Private Shared Function MainWindowOn(ByVal strCompany As String) As frmMain
        Dim f As New frmMain()
        ' Show raises Load, which fills ListView1; the selection loop needs the rows to be there.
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
        ' A parts row of the company about to be deleted, so the delete can be seen to reach
        ' PartsData as well.
        Execute("INSERT INTO PartsData(XCompany,XParts) VALUES('山田製作所','ボルト')")
        Dim f As frmMain = MainWindowOn("山田製作所")
        Try
            ' A wrong password is refused and the dialog is cancelled: nothing is deleted.
            Dim dialog As Form = Nothing
            Answering(Sub() f.会社削除DToolStripMenuItem.PerformClick(),
                Sub(pw)
                    dialog = pw
                    CType(pw, frmMasterPassword).TextBox1.Text = "wrong"
                    ' With the wrong password, OK_Click must show exactly this one box. The dialog
                    ' is then closed by hand, as a user cancels it.
                    Assert.Equal({"パスワードが違います。"}, Answering(Sub() Handle(pw, "OK_Click"), OK))
                    pw.Close()
                End Sub)
            Assert.Equal(2, f.ListView1.Items.Count)
            ' Disposed once closed, so Mono's finalizer never lays out the closed dialog.
            Assert.True(dialog.IsDisposed)

            ' The second try uses the master password and goes through; Yes is the answer given to
            ' the box this run shows.
            Answering(Sub() f.会社削除DToolStripMenuItem.PerformClick(),
                Sub(pw)
                    CType(pw, frmMasterPassword).TextBox1.Text = "master"
                    Handle(pw, "OK_Click")
                End Sub, Yes)
            Assert.Equal(1, f.ListView1.Items.Count)
            Assert.Equal("1", f.Label2.Text)
            ' The parts row went with its company. XEditCheck is back at 0, so the edit lock was
            ' released after the delete.
            Assert.Empty(Rows("SELECT * FROM PartsData"))
            Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RegisterFillsTheAddressFromThePostalNumberAndListsTheCompany()
        NewDatabase()
        ' One postal row whose three parts 住所入力 joins into one address. The number is typed as
        ' 100-0001, so the hyphen has to be dropped before the lookup can match 1000001.
        Execute("INSERT INTO PostData VALUES('1000001','東京都','千代田区','千代田')")
        Dim f As frmMain = MainWindowOn(Nothing)
        Try
            Answering(Sub() f.会社登録IToolStripMenuItem.PerformClick(),
                Sub(dlg)
                    Dim X As frmInsert = CType(dlg, frmInsert)
                    ' While frmInsert is open, the edit lock is held and intBackupTimerCheck is 0.
                    ' After the dialog closes they are 0 and 1 again, as checked below.
                    Assert.Equal("1", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
                    Assert.Equal(0, intBackupTimerCheck)
                    ' An empty name is refused with one message before anything is stored.
                    Assert.Equal({"会社名が未入力です。"}, Answering(Sub() Handle(X, "登録_Click"), OK))
                    X.TextBox1.Text = "山田製作所"
                    X.TextBox9.Text = "や"
                    X.TextBox2.Text = "100-0001"
                    Handle(X, "住所入力_Click")
                    Assert.Equal("東京都千代田区千代田", X.TextBox3.Text)
                    Handle(X, "登録_Click")
                End Sub)
            Assert.Equal("山田製作所", f.ListView1.Items(0).Text)
            Assert.Equal("東京都千代田区千代田", f.ListView1.Items(0).SubItems(4).Text)
            ' A new company takes the first link choice, １[品名＋図番], which the list shows in its
            ' third column.
            Assert.Equal("１[品名＋図番]", f.ListView1.Items(0).SubItems(2).Text)
            Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
            Assert.Equal(1, intBackupTimerCheck)
            ' The same name again is refused by the insert's message, and the dialog stays open.
            Dim messages As New List(Of String)
            Dim blnOpen As Boolean
            Answering(Sub() f.会社登録IToolStripMenuItem.PerformClick(),
                Sub(dlg)
                    Dim X As frmInsert = CType(dlg, frmInsert)
                    X.TextBox1.Text = "山田製作所"
                    X.TextBox9.Text = "や"
                    ' Asserted below: a failure in here would meet 会社登録's own error MsgBox.
                    Try
                        messages = Answering(Sub() Handle(X, "登録_Click"), OK)
                        blnOpen = X.Visible
                    Catch ex As Exception
                    End Try
                    X.Close()
                End Sub)
            ' There is exactly one box, the refusal of the repeated name, and CompanyData still
            ' holds one row.
            Assert.Single(messages)
            Assert.True(blnOpen)
            Assert.Single(Rows("SELECT * FROM CompanyData"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ChangeShowsTheCompanyAndStoresTheChosenLink()
        NewDatabase()
        AddCompany("山田製作所")
        Dim f As frmMain = MainWindowOn("山田製作所")
        Try
            Answering(Sub() f.会社変更UToolStripMenuItem1.PerformClick(),
                Sub(dlg)
                    Dim X As frmUpdate = CType(dlg, frmUpdate)
                    Assert.Equal("1", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
                    Assert.Equal("山田製作所", X.TextBox1.Text)
                    ' ComboBox1 shows the stored link. Index 2 picks ３[図番], as the stored value
                    ' checked below shows.
                    Assert.Equal("１[品名＋図番]", X.ComboBox1.Text)
                    Assert.Equal("東京都", X.TextBox3.Text)
                    X.ComboBox1.SelectedIndex = 2
                    X.TextBox6.Text = "03-1111-2222"
                    Handle(X, "変更_Click")
                End Sub)
            ' The name is unchanged, the new link is stored, the phone number is listed in
            ' SubItems(7), and the lock is released.
            Assert.Equal({"山田製作所", "３[図番]", "03-1111-2222", "0"},
                         {Rows("SELECT XCompany FROM CompanyData")(0)(0), Rows("SELECT XLink FROM CompanyData")(0)(0),
                          f.ListView1.Items(0).SubItems(7).Text, Rows("SELECT XEditCheck FROM EDitData")(0)(0)})
            Assert.Equal("３[図番]", f.ListView1.Items(0).SubItems(2).Text)
            Assert.Equal(1, intBackupTimerCheck)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnotherPCsLockIsNamedAndNothingOpensOrIsDeleted()
        NewDatabase()
        AddCompany("山田製作所")
        ' The lock row now names another PC as holding the edit.
        Execute("UPDATE EDitData SET XEditCheck='1',XPcName='OTHERPC'")
        Dim f As frmMain = MainWindowOn("山田製作所")
        Try
            ' Register is refused with one box that names the PC holding the lock.
            Assert.Equal({"PC名「OTHERPC」が編集中です。しばらくお待ち下さい。"},
                         Answering(Sub() f.会社登録IToolStripMenuItem1.PerformClick(), OK))
            ' Delete still asks for the password. Once it is accepted the lock is met, and OK
            ' answers that box.
            Answering(Sub() f.会社削除DToolStripMenuItem1.PerformClick(),
                Sub(pw)
                    CType(pw, frmMasterPassword).TextBox1.Text = "master"
                    Handle(pw, "OK_Click")
                End Sub, OK)
            ' Nothing was deleted, the lock still belongs to the other PC, and the backup timer
            ' check stays at 1.
            Assert.Equal(1, Rows("SELECT * FROM CompanyData").Count)
            Assert.Equal("OTHERPC", Rows("SELECT XPcName FROM EDitData")(0)(0))
            Assert.Equal(1, intBackupTimerCheck)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheTimerBacksUpTheDatabaseAndImagesOnceADay()
        Dim strFolder As String = NewDatabase()
        ' An old XInsertTime makes the backup due on this tick. The file in each image folder
        ' shows that both folders are copied.
        Execute("UPDATE OptionData SET XInsertTime='2000/01/01'")
        File.WriteAllText(Path.Combine(strFolder, "image", "1.jpg"), "a")
        File.WriteAllText(Path.Combine(strFolder, "image2", "2.jpg"), "b")
        Dim f As frmMain = MainWindowOn(Nothing)
        Try
            ' Timer1_Tick opens frmBackup. The loop pumps messages for up to 20 seconds until 閉じる
            ' is enabled, which marks the end of the work.
            Answering(Sub() Handle(f, "Timer1_Tick"),
                Sub(dlg)
                    Dim X As frmBackup = CType(dlg, frmBackup)
                    Dim limit As DateTime = DateTime.Now.AddSeconds(20)
                    While Not X.閉じる.Enabled AndAlso DateTime.Now < limit
                        Application.DoEvents()
                    End While
                    Assert.Equal("バックアップが完了しました", X.Label1.Text)
                    X.閉じる.PerformClick()
                End Sub)
            For Each strFile As String In {"Database1.sdf", Path.Combine("image", "1.jpg"), Path.Combine("image2", "2.jpg")}
                Assert.True(File.Exists(Path.Combine(strFolder, "backup", strFile)), strFile)
            Next
            ' The escaped slashes keep / as the separator whatever the culture's date separator
            ' is, so the stored date reads as today in yyyy/MM/dd.
            Assert.Equal(DateTime.Now.ToString("yyyy\/MM\/dd"), Rows("SELECT XInsertTime FROM OptionData")(0)(0))
            Assert.Equal(1, intBackupTimerCheck)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ABackupThatFailsSaysWhyAndTheDialogCloses()
        Dim strFolder As String = NewDatabase()
        Execute("UPDATE OptionData SET XInsertTime='2000/01/01'")
        ' A file in the place of the backup's image folder makes the work fail.
        Directory.CreateDirectory(Path.Combine(strFolder, "backup"))
        File.WriteAllText(Path.Combine(strFolder, "backup", "image"), "")
        Dim f As frmMain = MainWindowOn(Nothing)
        Try
            Answering(Sub() Handle(f, "Timer1_Tick"),
                Sub(dlg)
                    Dim X As frmBackup = CType(dlg, frmBackup)
                    Dim limit As DateTime = DateTime.Now.AddSeconds(10)
                    While Not X.閉じる.Enabled AndAlso DateTime.Now < limit
                        Application.DoEvents()
                    End While
                    ' Even after a failure 閉じる must become enabled, so the dialog can be closed,
                    ' and Label1 must not report success.
                    Assert.True(X.閉じる.Enabled)
                    Assert.NotEqual("バックアップが完了しました", X.Label1.Text)
                    X.閉じる.PerformClick()
                End Sub)
            ' The failed run leaves XInsertTime as it was, so the backup is still due.
            Assert.Equal("2000/01/01", Rows("SELECT XInsertTime FROM OptionData")(0)(0))
            ' As after a cancel, the timer does not start it again.
            Answering(Sub() Handle(f, "Timer1_Tick"))
        Finally
            ' strInsertTimeCheck is shared state left behind by the failed run. It is cleared in
            ' Finally so that the refusal to restart seen above does not hold back the timer in
            ' other tests.
            strInsertTimeCheck = Nothing
            f.Close()
        End Try
    End Sub

End Class
