Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports System.Linq
Imports WindowsApplication8

''' <summary>The stock list frmMain2A, opened by frmMain's or frmMain2B's 在庫, and its dialogs.</summary>
Public Class StockTests

    Private Shared Sub AddPart(ByVal strCompany As String, ByVal strParts As String, ByVal strSave As String, Optional ByVal strNote As String = "")
        ' The trailing arguments go to @p0 to @p4 in order. Every part gets drawing number 'D-1',
        ' XNumber1 '3' and XNumber2 '1', so column 4 of the list starts at "1".
        Execute("INSERT INTO PartsData(XCompany,XParts,XDrawno,XNumber1,XNumber2,XSave,XDate,XNote) VALUES(@p0,@p1,'D-1','3','1',@p2,@p3,@p4)",
                strCompany, strParts, strSave, CStr(Date.Now), strNote)
    End Sub

    ''' <summary>A picture as a user would pick it with 参照.</summary>
    Private Shared Function NewJpeg() As String
        ' The full path is returned so that ImageLocation and File.Copy get an absolute file. Each
        ' call overwrites the same picked.jpg.
        Dim strFile As String = Path.GetFullPath("picked.jpg")
        ' The 8-pixel width is what Shown checks, so a loaded picture can be told apart from the
        ' PictureBox's error image.
        Using objBitmap As New Bitmap(8, 8)
            objBitmap.Save(strFile, ImageFormat.Jpeg)
        End Using
        Return strFile
    End Function

    ''' <summary>Whether a PictureBox shows the 8-pixel picture at its ImageLocation rather than its error image.</summary>
    Private Shared Function Shown(ByVal objPicture As PictureBox) As Boolean
        ' PictureBox loads ImageLocation asynchronously and shows InitialImage until then. The
        ' loop pumps messages for up to five seconds until another image is set.
        Dim objEnd As Date = Date.Now.AddSeconds(5)
        While (objPicture.Image Is Nothing OrElse objPicture.Image Is objPicture.InitialImage) AndAlso Date.Now < objEnd
            Application.DoEvents()
        End While
        Return objPicture.Image IsNot Nothing AndAlso objPicture.Image.Width = 8
    End Function

    Private Shared Function Column(ByVal f As frmMain2A, ByVal intColumn As Integer) As String()
        ' Values are read in display order, so the assertions check sort order as well as content.
        Return f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(intColumn).Text).ToArray()
    End Function

    Private Shared Sub SelectRows(ByVal f As frmMain2A, ParamArray strParts() As String)
        For Each item As ListViewItem In f.ListView1.Items
            ' Every row is assigned, so rows not named are deselected. Matching is on column 1
            ' (品名), not on the item text.
            item.Selected = strParts.Contains(item.SubItems(1).Text)
        Next
    End Sub

    ''' <summary>Starts the program on strCompany, presses 在庫 and runs work in frmMain2A, then closes it.</summary>
    Private Shared Sub InStock(ByVal strCompany As String, ByVal work As Action(Of frmMain2A))
        Dim main As New frmMain()
        main.Show()
        For Each item As ListViewItem In main.ListView1.Items
            ' frmMain's item text is the company name. Only that row ends up selected, so 在庫 opens
            ' that company's stock.
            item.Selected = item.Text = strCompany
        Next
        Dim stock As Form = Nothing
        Try
            ' Answering runs the click and passes the form it opens to the handler. Close sits in
            ' Finally so that a failing assertion in work still closes frmMain2A.
            Answering(Sub() main.在庫.PerformClick(),
                Sub(f)
                    stock = f
                    Try
                        work(CType(f, frmMain2A))
                    Finally
                        f.Close()
                    End Try
                End Sub)
            ' stock is captured outside the handler so that, after Answering returns, the test can
            ' confirm the closed frmMain2A was disposed and not just hidden.
            Assert.True(stock.IsDisposed)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FrmMainsStockListsTheCompanysPartsSortedAndShowsTheSelectedOne()
        NewDatabase()
        AddCompany("山田製作所")
        AddCompany("テスト工業")
        AddPart("山田製作所", "ボルト", "棚A")
        AddPart("山田製作所", "ナット", "棚B", "錆あり")
        AddPart("テスト工業", "ギア", "棚A")
        ' The ImageData row links storage place 棚B to \1.jpg. The file copied to image\1.jpg is
        ' what PictureBox1 must load for the part stored at 棚B.
        File.Copy(NewJpeg(), Path.Combine("image", "1.jpg"))
        Execute("INSERT INTO ImageData(XCompany,XNo,XName,XImage) VALUES('山田製作所','1','棚B','\1.jpg')")
        InStock("山田製作所",
            Sub(s)
                Assert.Same(s, X_frmMain2A)
                Assert.Equal({"ボルト", "ナット"}, Column(s, 1))
                ' Column 8 holds the image path and column 9 a ● for a part whose storage place
                ' has an image. The part at 棚A has neither.
                Assert.Equal({"", "\1.jpg"}, Column(s, 8))
                Assert.Equal({"", "●"}, Column(s, 9))
                Assert.True(s.在庫印刷IToolStripMenuItem3.Enabled And s.在庫印刷保管場所無PToolStripMenuItem.Enabled)
                ' The rows start in insertion order. The column 1 click reverses them, and
                ' switching the combo to its second entry restores the first order.
                Handle(s, "ListView1_ColumnClick", New ColumnClickEventArgs(1))
                Assert.Equal({"ナット", "ボルト"}, Column(s, 1))
                s.ToolStripComboBox1.SelectedIndex = 1
                Assert.Equal({"ボルト", "ナット"}, Column(s, 1))

                ' Selecting a single row shows its XNote in RichTextBox1 and enables the
                ' single-row commands.
                SelectRows(s, "ナット")
                Assert.Equal("錆あり", s.RichTextBox1.Text)
                Assert.True(s.画像.Enabled And s.在庫変更UToolStripMenuItem.Enabled And s.在庫削除DToolStripMenuItem.Enabled)
                Assert.True(Shown(s.PictureBox1))
                ' With two rows selected, change and 画像 are disabled and the picture is cleared.
                ' The second delete item, 在庫削除DToolStripMenuItem1, stays enabled.
                SelectRows(s, "ボルト", "ナット")
                Assert.False(s.在庫変更UToolStripMenuItem.Enabled Or s.画像.Enabled)
                Assert.Null(s.PictureBox1.Image)
                Assert.True(s.在庫削除DToolStripMenuItem1.Enabled)
            End Sub)
        ' After a stock window opened from frmMain the counter is 1. The frmMain2B path in the
        ' next tests expects 0.
        Assert.Equal(1, intBackupTimerCheck)
    End Sub

    ''' <summary>
    ''' Starts the program, opens 納期全件 with no company selected, selects the one delivery, presses 在庫
    ''' and runs work in frmMain2A; once that is closed, runs after in frmMain2B, then closes it.
    ''' </summary>
    Private Shared Sub FromDelivery(ByVal work As Action(Of frmMain2A), ByVal after As Action(Of frmMain2B))
        ' The single delivery row is dated ten days ahead in yyyyMMdd form. Its XLink equals the
        ' second AddCompany argument used by the tests that call this helper.
        Execute("INSERT INTO DeriveryData(XCompany,XParts,XDrawno,XDerivery,XNumber1,XNote,XTotal,XLink,XNumber2,XPrice,XState,XShipment)" &
                " VALUES('山田製作所','ボルト','D-9',@p0,'10','','1000','２[品名]','0','100','未納','-')", Date.Now.AddDays(10).ToString("yyyyMMdd"))
        Dim main As New frmMain()
        main.Show()
        Try
            ' 納期全件 is clicked with no company selected in frmMain, so frmMain2A must take its
            ' company from the delivery.
            Answering(Sub() main.納期全件.PerformClick(),
                Sub(b)
                    Dim delivery As frmMain2B = CType(b, frmMain2B)
                    ' Selecting the only delivery row is what gives frmMain2B's 在庫 a part and
                    ' company to open.
                    delivery.ListView1.Items(0).Selected = True
                    Answering(Sub() delivery.在庫.PerformClick(),
                        Sub(f)
                            Try
                                work(CType(f, frmMain2A))
                            Finally
                                f.Close()
                            End Try
                        End Sub)
                    ' after runs only once frmMain2A has closed, so it sees whatever frmMain2B
                    ' updates when that window closes.
                    Try
                        after(delivery)
                    Finally
                        b.Close()
                    End Try
                End Sub)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FrmMain2BsStockListsTheDeliverysPartsByTheLinkDigit()
        NewDatabase()
        AddCompany("山田製作所", "２[品名]")
        AddPart("山田製作所", "ボルト", "棚A")
        AddPart("山田製作所", "ナット", "棚A")
        Execute("INSERT INTO ImageData(XCompany,XNo,XName,XImage) VALUES('山田製作所','1','棚A','\1.jpg')")
        FromDelivery(
            Sub(s)
                ' The company also has ナット, yet only the delivery's part is listed.
                Assert.Equal({"ボルト"}, Column(s, 1))
                ' frmImage lists and registers for the delivery's company although frmMain has no selection.
                Assert.Empty(Answering(Sub() s.画像登録GToolStripMenuItem.PerformClick(),
                    Sub(d)
                        Dim dialog As frmImage = CType(d, frmImage)
                        ' The dialog starts with the company's one ImageData row. Registering 棚B
                        ' brings it to two.
                        Assert.Equal(1, dialog.ListView1.Items.Count)
                        dialog.PictureBox1.ImageLocation = NewJpeg()
                        dialog.TextBox2.Text = "棚B"
                        Handle(dialog, "登録_Click")
                        Assert.Equal(2, dialog.ListView1.Items.Count)
                        d.Close()
                    End Sub))
            End Sub,
            Sub(b) Assert.Equal(0, intBackupTimerCheck))
    End Sub

    <Fact>
    Public Sub AChangeFromFrmMain2BsStockShowsInItsStockColumnsOnClose()
        NewDatabase()
        AddCompany("山田製作所", "２[品名]")
        AddPart("山田製作所", "ボルト", "棚A")
        FromDelivery(
            Sub(s)
                SelectRows(s, "ボルト")
                Answering(Sub() s.在庫変更UToolStripMenuItem.PerformClick(),
                    Sub(d)
                        CType(d, frmUpdate2).TextBox3.Text = "7"
                        Handle(d, "変更_Click")
                    End Sub)
                ' The flag is 1 while frmMain2A, opened from frmMain2B, is still open.
                Assert.Equal(1, intfrmMain2AInsetCheck)
            End Sub,
            Sub(b)
                Assert.Equal("7", b.ListView1.Items(0).SubItems(9).Text)
                Assert.Equal(0, intfrmMain2AInsetCheck)
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisterWithTheCalculatorAddsAPartAndListsItAgain()
        NewDatabase()
        AddCompany("山田製作所")
        InStock("山田製作所",
            Sub(s)
                Answering(Sub() s.在庫登録IToolStripMenuItem.PerformClick(),
                    Sub(d)
                        Dim dialog As frmInsert2 = CType(d, frmInsert2)
                        Assert.Equal("1", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
                        dialog.TextBox1.Text = "ボルト"
                        dialog.TextBox2.Text = "B-1"
                        ' Double-clicking TextBox3 opens the calculator. Pressing Button3 twice
                        ' and then Button1 leaves 11 in TextBox3, as column 3 and the PartsData
                        ' row confirm.
                        Answering(Sub() Handle(dialog, "TextBox3_DoubleClick"),
                            Sub(calc)
                                Handle(calc, "Button3_Click")
                                Handle(calc, "Button3_Click")
                                Handle(calc, "Button1_Click")
                            End Sub)
                        dialog.TextBox4.Text = "0"
                        dialog.TextBox5.Text = "棚A"
                        Handle(dialog, "登録_Click")
                    End Sub)
                Assert.Equal({"ボルト"}, Column(s, 1))
                Assert.Equal({"11"}, Column(s, 3))
            End Sub)
        ' The first six PartsData columns hold company, part, drawing number, the two counts and
        ' storage place, in that order.
        Assert.Equal({"山田製作所", "ボルト", "B-1", "11", "0", "棚A"}, Rows("SELECT * FROM PartsData")(0).Take(6))
        Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
    End Sub

    <Fact>
    Public Sub ChangeEditsTheSelectedPartAndListsItAgain()
        NewDatabase()
        AddCompany("山田製作所")
        AddPart("山田製作所", "ボルト", "棚A")
        AddPart("山田製作所", "ナット", "棚B")
        InStock("山田製作所",
            Sub(s)
                SelectRows(s, "ナット")
                Answering(Sub() s.在庫変更UToolStripMenuItem1.PerformClick(),
                    Sub(d)
                        Dim dialog As frmUpdate2 = CType(d, frmUpdate2)
                        Assert.Equal("ナット", dialog.TextBox1.Text)
                        dialog.TextBox4.Text = "9"
                        Handle(dialog, "変更_Click")
                    End Sub)
                Assert.Equal({"1", "9"}, Column(s, 4))
                ' The list is rebuilt after the change with no selection, so the single-row change
                ' command is disabled again.
                Assert.False(s.在庫変更UToolStripMenuItem.Enabled)
            End Sub)
        Assert.Equal("9", Rows("SELECT XNumber2 FROM PartsData WHERE XParts='ナット'")(0)(0))
        Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedPartsAfterYesUnderTheEditLock()
        NewDatabase()
        AddCompany("山田製作所")
        AddPart("山田製作所", "ボルト", "棚A")
        AddPart("山田製作所", "ナット", "棚B")
        AddPart("山田製作所", "ギア", "棚C")
        ' The lock is held by another PC name, so the first delete attempt must only show the wait
        ' message naming that PC and change nothing.
        Execute("UPDATE EDitData SET XEditCheck='1',XPcName='OTHER-PC'")
        InStock("山田製作所",
            Sub(s)
                SelectRows(s, "ボルト", "ナット")
                Assert.Equal({"PC名「OTHER-PC」が編集中です。しばらくお待ち下さい。"}, Answering(Sub() s.在庫削除DToolStripMenuItem.PerformClick(), OK))
                Execute("UPDATE EDitData SET XEditCheck='0',XPcName=''")
                ' The confirmation counts the selected rows (2 here). Answering No keeps all three
                ' rows.
                Assert.Equal({"これらの2個のレコードを削除してもよろしいですか？"}, Answering(Sub() s.在庫削除DToolStripMenuItem.PerformClick(), No))
                Assert.Equal(3, s.ListView1.Items.Count)
                Answering(Sub() s.在庫削除DToolStripMenuItem1.PerformClick(), Yes)
                Assert.Equal({"ギア"}, Column(s, 1))
            End Sub)
        Assert.Equal({"ギア"}, Rows("SELECT XParts FROM PartsData").Select(Function(row) row(0)))
        Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
    End Sub

    <Fact>
    Public Sub AnImageRegisteredForAStoragePlaceShowsForThePartStoredThere()
        NewDatabase()
        AddCompany("山田製作所")
        AddPart("山田製作所", "ボルト", "棚C")
        InStock("山田製作所",
            Sub(s)
                Answering(Sub() s.画像登録GToolStripMenuItem1.PerformClick(),
                    Sub(d)
                        Dim dialog As frmImage = CType(d, frmImage)
                        dialog.PictureBox1.ImageLocation = NewJpeg()
                        dialog.TextBox2.Text = "棚C"
                        Handle(dialog, "登録_Click")
                        dialog.ListView1.Items(0).Selected = True
                        Assert.True(Shown(dialog.PictureBox2))
                        d.Close()
                    End Sub)
                ' The list is rebuilt on return from frmImage, so the part stored at 棚C shows the
                ' new path without reopening the window.
                Assert.Equal({"\1.jpg"}, Column(s, 8))
                SelectRows(s, "ボルト")
                Assert.True(Shown(s.PictureBox1))
                ' The list rebuilt after a change has no selection, and so no picture.
                Answering(Sub() s.在庫変更UToolStripMenuItem.PerformClick(), Sub(d) Handle(d, "変更_Click"))
                Assert.Null(s.PictureBox1.Image)
            End Sub)
        Assert.True(File.Exists(Path.Combine("image", "1.jpg")))
    End Sub

    <Fact>
    Public Sub AStoragePlaceNameIsRegisteredForOneImageOnly()
        NewDatabase()
        AddCompany("山田製作所")
        Execute("INSERT INTO ImageData(XCompany,XNo,XName,XImage) VALUES('山田製作所','1','棚C','\1.jpg')")
        InStock("山田製作所",
            Sub(s)
                Answering(Sub() s.画像登録GToolStripMenuItem.PerformClick(),
                    Sub(d)
                        Dim dialog As frmImage = CType(d, frmImage)
                        dialog.PictureBox1.ImageLocation = NewJpeg()
                        ' The trailing space does not make the name new. 棚C still counts as
                        ' already registered, so no second ImageData row is written.
                        dialog.TextBox2.Text = "棚C "
                        Assert.Equal({"重複しているので登録できません。"}, Answering(Sub() Handle(dialog, "登録_Click"), OK))
                        d.Close()
                    End Sub)
            End Sub)
        Assert.Single(Rows("SELECT * FROM ImageData"))
    End Sub

    <Fact>
    Public Sub StockCountsThatAreNotNumbersAreRefused()
        NewDatabase()
        AddCompany("山田製作所")
        AddPart("山田製作所", "ボルト", "棚A")
        Dim strRefused As String = "数字・一部の記号以外の文字は入力できません。"
        InStock("山田製作所",
            Sub(s)
                Answering(Sub() s.在庫登録IToolStripMenuItem.PerformClick(),
                    Sub(d)
                        Dim dialog As frmInsert2 = CType(d, frmInsert2)
                        dialog.TextBox1.Text = "ナット"
                        dialog.TextBox2.Text = "N-1"
                        ' Full-width digits and a decimal point are both refused. Each Validating
                        ' handler shows the message once, which is why two OKs are queued.
                        dialog.TextBox3.Text = "１２"
                        dialog.TextBox4.Text = "1.5"
                        dialog.TextBox5.Text = "棚B"
                        Assert.Equal({strRefused, strRefused}, Answering(Sub()
                                                                           Handle(dialog, "TextBox3_Validating", New ComponentModel.CancelEventArgs())
                                                                           Handle(dialog, "TextBox4_Validating", New ComponentModel.CancelEventArgs())
                                                                       End Sub, OK, OK))
                        ' Register reports missing input, which shows the refused counts did not
                        ' stay filled.
                        Assert.Equal({"品名、図番、完個数、未個数、保管場所のいずれかが未入力です。"}, Answering(Sub() Handle(dialog, "登録_Click"), OK))
                        d.Close()
                    End Sub)
                SelectRows(s, "ボルト")
                Answering(Sub() s.在庫変更UToolStripMenuItem.PerformClick(),
                    Sub(d)
                        Dim dialog As frmUpdate2 = CType(d, frmUpdate2)
                        ' A negative count is refused the same way, and the box is emptied.
                        dialog.TextBox3.Text = "-2"
                        Assert.Equal({strRefused}, Answering(Sub() Handle(dialog, "TextBox3_Validating", New ComponentModel.CancelEventArgs()), OK))
                        Assert.Equal("", dialog.TextBox3.Text)
                        d.Close()
                    End Sub)
            End Sub)
        Assert.Single(Rows("SELECT * FROM PartsData"))
    End Sub

    <Fact>
    Public Sub APartWithNullColumnsIsListedAgainAfterEachDialogAndTheLockIsReleased()
        NewDatabase()
        AddCompany("山田製作所")
        AddPart("山田製作所", "ボルト", "棚A")
        ' A row with no 品名, 保管場所 or 日付, as the list's NULL checks allow.
        Execute("INSERT INTO PartsData(XCompany,XDrawno,XNumber1,XNumber2) VALUES('山田製作所','D-2','1','0')")
        InStock("山田製作所",
            Sub(s)
                Assert.Equal(2, s.ListView1.Items.Count)
                Answering(Sub() s.在庫登録IToolStripMenuItem.PerformClick(),
                    Sub(d)
                        Dim dialog As frmInsert2 = CType(d, frmInsert2)
                        dialog.TextBox1.Text = "ナット"
                        dialog.TextBox2.Text = "N-1"
                        dialog.TextBox3.Text = "1"
                        dialog.TextBox4.Text = "0"
                        dialog.TextBox5.Text = "棚B"
                        ' No MsgBox: a failing rebuild would show its error.
                        Assert.Empty(Answering(Sub() Handle(dialog, "登録_Click")))
                    End Sub)
                Assert.Equal({"", "ボルト", "ナット"}, Column(s, 1))
                Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
                ' Sorting on column 6 keeps the NULL row at the top.
                Handle(s, "ListView1_ColumnClick", New ColumnClickEventArgs(6))
                Assert.Equal("", Column(s, 1)(0))
                SelectRows(s, "ボルト")
                ' The inner Answering is empty, meaning the change and the rebuild that follows
                ' raise no MsgBox with the NULL row present.
                Answering(Sub() s.在庫変更UToolStripMenuItem.PerformClick(), Sub(d) Assert.Empty(Answering(Sub() Handle(d, "変更_Click"))))
                Assert.Equal({"", "ボルト", "ナット"}, Column(s, 1))
                Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
                Answering(Sub() s.画像登録GToolStripMenuItem.PerformClick(),
                    Sub(d)
                        Dim dialog As frmImage = CType(d, frmImage)
                        ' The file dialog's filter ends with a *.bmp pattern.
                        Assert.Equal("*.bmp", dialog.OpenFileDialog1.Filter.Split("|"c).Last())
                        dialog.PictureBox1.ImageLocation = NewJpeg()
                        dialog.TextBox2.Text = "棚A"
                        Handle(dialog, "登録_Click")
                        ' Closing frmImage after registering raises no message. The rebuilt list
                        ' then shows 棚A's image on ボルト only.
                        Assert.Empty(Answering(Sub() d.Close()))
                    End Sub)
                Assert.Equal({"", "ボルト", "ナット"}, Column(s, 1))
                Assert.Equal({"", "\1.jpg", ""}, Column(s, 8))
            End Sub)
        Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
    End Sub

    <Fact>
    Public Sub AnImageWhoseFileCannotBeCopiedIsNotRegistered()
        NewDatabase()
        AddCompany("山田製作所")
        InStock("山田製作所",
            Sub(s)
                Answering(Sub() s.画像登録GToolStripMenuItem.PerformClick(),
                    Sub(d)
                        Dim dialog As frmImage = CType(d, frmImage)
                        dialog.PictureBox1.ImageLocation = NewJpeg()
                        ' Deleting the picked file after setting ImageLocation makes the copy into
                        ' the image folder fail. Registration then shows one message, writes no
                        ' ImageData row and still releases the lock.
                        File.Delete(dialog.PictureBox1.ImageLocation)
                        dialog.TextBox2.Text = "棚C"
                        Assert.Single(Answering(Sub() Handle(dialog, "登録_Click"), OK))
                        Assert.Empty(Answering(Sub() d.Close()))
                    End Sub)
            End Sub)
        Assert.Empty(Rows("SELECT * FROM ImageData"))
        Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
    End Sub

    <Fact>
    Public Sub StockPrintHoldsTheRowsWithAndWithout保管場所()
        NewDatabase()
        AddCompany("山田製作所")
        AddPart("山田製作所", "ボルト", "棚A")
        AddPart("山田製作所", "ナット", "棚B")
        InStock("山田製作所",
            Sub(f)
                ' The same checks run for both print commands, one with 保管場所 and one without.
                For Each item As ToolStripMenuItem In {f.在庫印刷IToolStripMenuItem3, f.在庫印刷保管場所無PToolStripMenuItem}
                    Answering(Sub() item.PerformClick(),
                        Sub(d)
                            Dim x As frmPrint = CType(d, frmPrint)
                            x.Refresh()
                            Dim rows As List(Of String()) = x.PageRows().Single()
                            ' Sorting descending makes the check independent of the order in which
                            ' the rows are printed.
                            Assert.Equal({"ボルト", "ナット"}, rows.Select(Function(cells) cells(1)).OrderByDescending(Function(t) t))
                            ' No, 品名, 図番, 完, 未, (保管場所,) 日付 and ●: 備考 and the image are hidden.
                            Assert.Equal(If(item Is f.在庫印刷IToolStripMenuItem3, 8, 7), rows(0).Length)
                            ' 棚A appears only in the variant that keeps the storage place column,
                            ' matching the 8-cell rows against 7.
                            Assert.Equal(item Is f.在庫印刷IToolStripMenuItem3, rows.Any(Function(cells) cells.Contains("棚A")))
                            ' PreviewPrintController renders to memory, so Print runs without a
                            ' printer. The single page shows both rows fit on one page.
                            Dim preview As New PreviewPrintController()
                            x.PrintDocument1.PrintController = preview
                            x.PrintDocument1.Print()
                            Assert.Single(preview.GetPreviewPageInfo())
                            x.Close()
                        End Sub)
                Next
            End Sub)
    End Sub

End Class
