Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports WindowsApplication8

''' <summary>The delivery jobs, run from frmMain as a user starts them: frmMain2B and its dialogs.</summary>
Public Class DeliveryTests

    ''' <summary>A due date n days from today, as DeriveryData keeps it.</summary>
    Private Shared Function Due(ByVal n As Integer) As String
        ' Due(0) is today as eight digits, yyyyMMdd, the form frmUpdate3 splits into year, month
        ' and day. Due(-1) is yesterday, so that row is overdue.
        Return Date.Today.AddDays(n).ToString("yyyyMMdd")
    End Function

    Private Shared Sub AddDelivery(ByVal strCompany As String, ByVal strParts As String, ByVal strDerivery As String,
                                   Optional ByVal strState As String = "未納", Optional ByVal strNote As String = "", Optional ByVal strImage As String = Nothing)
        Execute("INSERT INTO DeriveryData(XCompany,XParts,XDrawno,XDerivery,XNumber1,XNote,XTotal,XLink,XNumber2,XPrice,XState,XShipment,XImage)" &
                " VALUES(@p0,@p1,@p2,@p3,'10',@p4,'1000','１[品名＋図番]','0','100',@p5,'-',@p6)",
                strCompany, strParts, strParts & "-1", strDerivery, strNote, strState, strImage)
    End Sub

    ''' <summary>山田製作所's rows: ボルト overdue, ナット due today, ワッシャ tomorrow, ピン later, ギア done; テスト工業's シャフト overdue.</summary>
    Private Shared Function Seeded() As frmMain
        NewDatabase()
        AddCompany("山田製作所")
        AddCompany("テスト工業")
        AddDelivery("山田製作所", "ボルト", Due(-1), strNote:="急ぎ")
        AddDelivery("山田製作所", "ナット", Due(0))
        AddDelivery("山田製作所", "ワッシャ", Due(1))
        AddDelivery("山田製作所", "ピン", Due(5))
        ' January 1 of this year, so the 完納 filter's current year holds this row and an earlier
        ' year does not.
        AddDelivery("山田製作所", "ギア", Date.Today.ToString("yyyy") & "0101", "完納")
        AddDelivery("テスト工業", "シャフト", Due(-2))
        Dim f As New frmMain()
        f.Show()
        ' Selecting the first company makes 納期個別 list only that company's rows.
        For Each item As ListViewItem In f.ListView1.Items
            item.Selected = item.Text = "山田製作所"
        Next
        Return f
    End Function

    ''' <summary>Opens frmMain2B by one of frmMain's buttons and hands it to check, which runs while it is open.</summary>
    Private Shared Sub InDeliveries(ByVal button As Button, ByVal check As Action(Of frmMain2B))
        ' dialog is kept so that, once check has run and the form is closed, it can be checked for
        ' being disposed.
        Dim dialog As Form = Nothing
        Answering(Sub() button.PerformClick(), Sub(f)
                                                   dialog = f
                                                   check(CType(f, frmMain2B))
                                                   f.Close()
                                               End Sub)
        Assert.True(dialog.IsDisposed)
    End Sub

    Private Shared Function Parts(ByVal lv As ListView) As List(Of String)
        Dim result As New List(Of String)
        For Each item As ListViewItem In lv.Items
            ' SubItems(2) is the part name column of frmMain2B's list.
            result.Add(item.SubItems(2).Text)
        Next
        Return result
    End Function

    Private Shared Sub SelectParts(ByVal f As frmMain2B, ParamArray strParts() As String)
        For Each item As ListViewItem In f.ListView1.Items
            ' Selects exactly the named rows and deselects the rest, so the selection changes as a
            ' user's click would.
            item.Selected = Array.IndexOf(strParts, item.SubItems(2).Text) >= 0
        Next
    End Sub

    Private Shared Function ColourOf(ByVal f As frmMain2B, ByVal strParts As String) As Color
        For Each item As ListViewItem In f.ListView1.Items
            If item.SubItems(2).Text = strParts Then Return item.BackColor
        Next
        ' Color.Empty marks a part that is not in the list.
        Return Color.Empty
    End Function

    Private Shared Function NewPicture() As String
        Dim strPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".jpg")
        Using bmp As New Bitmap(8, 8)
            ' A real 8 by 8 JPEG, so PictureBox1 loads it instead of showing its error image.
            bmp.Save(strPath, ImageFormat.Jpeg)
        End Using
        Return strPath
    End Function

    ''' <summary>Selects one row and waits, as the user does, for its picture to load.</summary>
    Private Shared Function PictureOf(ByVal f As frmMain2B, ByVal strParts As String) As Image
        SelectParts(f, strParts)
        Dim objEnd As Date = Date.Now.AddSeconds(5)
        ' With WaitOnLoad off, setting ImageLocation loads the picture asynchronously. Messages
        ' are therefore pumped for up to 5 seconds while a location is set and only nothing or
        ' InitialImage is shown. With no location set, the loop ends at once.
        While f.PictureBox1.ImageLocation IsNot Nothing AndAlso (f.PictureBox1.Image Is Nothing OrElse f.PictureBox1.Image Is f.PictureBox1.InitialImage) AndAlso Date.Now < objEnd
            Application.DoEvents()
        End While
        ' A failed load shows ErrorImage, which is returned as Nothing so that it counts as no
        ' picture.
        Return If(f.PictureBox1.Image Is f.PictureBox1.ErrorImage, Nothing, f.PictureBox1.Image)
    End Function

    Private Shared Sub DoubleClick(ByVal c As Control)
        ' OnDoubleClick is protected. Calling it by reflection raises DoubleClick just as a user's
        ' double click does.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ListsOneCompanyOrAllWithDueRowsColouredAndFilters()
        Dim main As frmMain = Seeded()
        Try
            InDeliveries(main.納期個別,
                Sub(f)
                    Assert.Equal("納期[個別]", f.Text)
                    ' While frmMain2B is open, intBackupTimerCheck is 0; it is 1 again once the
                    ' form has closed.
                    Assert.Equal(0, intBackupTimerCheck)
                    ' Only the selected company's 未納 rows are listed; its 完納 row and the other
                    ' company's row are left out.
                    Assert.Equal({"ボルト", "ナット", "ワッシャ", "ピン"}, Parts(f.ListView1))
                    ' Overdue rows are red, today's and tomorrow's are yellow, and the row five
                    ' days ahead is neither.
                    Assert.Equal(Color.Red, ColourOf(f, "ボルト"))
                    Assert.Equal(Color.Yellow, ColourOf(f, "ナット"))
                    Assert.Equal(Color.Yellow, ColourOf(f, "ワッシャ"))
                    Assert.NotEqual(Color.Red, ColourOf(f, "ピン"))
                    Assert.NotEqual(Color.Yellow, ColourOf(f, "ピン"))
                    Assert.True(f.納期印刷納期切れ2日前ToolStripMenuItem.Enabled)
                    ' 降順 then a click on 品名 sorts by it, descending.
                    f.ToolStripComboBox1.SelectedIndex = 1
                    Handle(f, "ListView1_ColumnClick", New ColumnClickEventArgs(2))
                    ' Descending by 品名 gives ワ, ボ, ピ, ナ, which holds by kana order and by code
                    ' point alike.
                    Assert.Equal({"ワッシャ", "ボルト", "ピン", "ナット"}, Parts(f.ListView1))
                    ' 完納 lists this year's done rows; an earlier year in ToolStripComboBox3 none.
                    f.ToolStripComboBox2.SelectedIndex = 1
                    Assert.Equal({"ギア"}, Parts(f.ListView1))
                    f.ToolStripComboBox3.SelectedIndex = 1
                    Assert.Empty(Parts(f.ListView1))
                    f.ToolStripComboBox2.SelectedIndex = 0
                    ' Going back to 未納 restores the four rows.
                    Assert.Equal(4, f.ListView1.Items.Count)
                End Sub)
            Assert.Equal(1, intBackupTimerCheck)
            InDeliveries(main.納期全件,
                Sub(f)
                    Assert.Equal("納期[全件]", f.Text)
                    ' All companies' 未納 rows are listed: the four above plus the other company's
                    ' overdue row, which is also red.
                    Assert.Equal(5, f.ListView1.Items.Count)
                    Assert.Equal(Color.Red, ColourOf(f, "シャフト"))
                End Sub)
            Assert.True(main.納期全件.Enabled)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ARowShowsItsPictureNoteHistoryAndStock()
        Dim main As frmMain = Seeded()
        ' These paths are relative to the working directory, where the program also opens
        ' ./Database1.sdf. The image folder holds stock pictures and image2 holds drawings.
        File.Copy(NewPicture(), "image/1.jpg")
        ' A stock row for ボルト at place 棚A, and an ImageData row naming 1.jpg for that place, so
        ' this row's picture comes from image.
        Execute("INSERT INTO PartsData(XCompany,XParts,XDrawno,XNumber1,XNumber2,XSave) VALUES('山田製作所','ボルト','ボルト-1','5','0','棚A')")
        Execute("INSERT INTO ImageData(XCompany,XNo,XName,XImage) VALUES('山田製作所','1','棚A','\1.jpg')")
        ' A second, done row of the same part, so its history in ListView2 counts two.
        AddDelivery("山田製作所", "ボルト", "20200101", "完納")
        File.Copy(NewPicture(), "image2/9.jpg")
        Execute("UPDATE DeriveryData SET XImage='\9.jpg' WHERE XParts='ナット'")
        Try
            InDeliveries(main.納期個別,
                Sub(f)
                    ' The stock place's picture (image) and the drawing (image2).
                    Assert.NotNull(PictureOf(f, "ボルト"))
                    Assert.Equal("急ぎ", f.RichTextBox1.Text)
                    Assert.Equal(2, f.ListView2.Items.Count)
                    ' SubItems(9) shows the stock count, 5, which is XNumber1 of the PartsData
                    ' row.
                    Assert.Equal("5", f.ListView1.SelectedItems(0).SubItems(9).Text)
                    ' 在庫 is enabled for a row that has a stock row. ナット has none, only a drawing,
                    ' so it is disabled there.
                    Assert.True(f.在庫.Enabled)
                    Assert.NotNull(PictureOf(f, "ナット"))
                    Assert.False(f.在庫.Enabled)
                    ' A row without a drawing or a stock picture shows none, not the last row's.
                    Assert.Null(PictureOf(f, "ワッシャ"))
                End Sub)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SearchesByTheWordsOfTheChosenColumn()
        Dim main As frmMain = Seeded()
        Try
            InDeliveries(main.納期全件,
                Sub(f)
                    ' Words split by a space each match on their own, so a row matching either
                    ' part name is listed.
                    f.ComboBox1.Text = "品名"
                    f.TextBox1.Text = "ボルト シャフト"
                    f.検索.PerformClick()
                    Assert.Equal({"シャフト", "ボルト"}, Parts(f.ListView1))
                    f.ComboBox1.Text = "会社名"
                    ' Part of a company name is enough to match.
                    f.TextBox1.Text = "テスト"
                    f.検索.PerformClick()
                    Assert.Equal({"シャフト"}, Parts(f.ListView1))
                End Sub)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RegistersARowThatTheListShows()
        Dim main As frmMain = Seeded()
        Dim strPicture As String = NewPicture()
        Try
            InDeliveries(main.納期個別,
                Sub(f)
                    Answering(Sub() f.納期登録IToolStripMenuItem1.PerformClick(),
                        Sub(d)
                            Dim x As frmInsert3 = CType(d, frmInsert3)
                            ' frmInsert3 starts on the company selected in frmMain.
                            Assert.Equal("山田製作所", x.ComboBox1.Text)
                            x.TextBox1.Text = "カラー"
                            x.TextBox2.Text = "C-1"
                            x.TextBox5.Text = "250"
                            x.RichTextBox1.Text = "メモ"
                            ' The calculator writes 注文数 back and works out the 合計金額.
                            Answering(Sub() DoubleClick(x.TextBox4), Sub(k)
                                                                         ' Button3 and Button2 key 1 and 0, since Press in
                                                                         ' CalculatorTests maps digit d to Button(d+2).
                                                                         ' Button1 then writes 10 back into TextBox4.
                                                                         Handle(k, "Button3_Click")
                                                                         Handle(k, "Button2_Click")
                                                                         Handle(k, "Button1_Click")
                                                                     End Sub)
                            Assert.Equal("10", x.TextBox4.Text)
                            ' 合計金額 follows as 注文数 times 単価: 10 × 250 = 2500.
                            Assert.Equal("2500", x.TextBox7.Text)
                            x.PictureBox1.ImageLocation = strPicture
                            Handle(x, "登録_Click")
                        End Sub)
                    Assert.Contains("カラー", Parts(f.ListView1))
                    ' No due date was typed, so the row is due today (Due(0) below) and is listed
                    ' yellow.
                    Assert.Equal(Color.Yellow, ColourOf(f, "カラー"))
                    Assert.NotNull(PictureOf(f, "カラー"))
                End Sub)
            Dim row As String() = Rows("SELECT * FROM DeriveryData WHERE XParts='カラー'")(0)
            ' row(6) is the row's number. The other fields sit at the same positions frmUpdate3
            ' reads them from: 7 total, 9 納品数, 10 price, 11 state, 12 shipment.
            Assert.Equal({"山田製作所", "C-1", Due(0), "10", "メモ", "2500", "１[品名＋図番]", "0", "250", "未納", "-"},
                         {row(0), row(2), row(3), row(4), row(5), row(7), row(8), row(9), row(10), row(11), row(12)})
            ' The picture is copied to image2/<number>.jpg and stored as \<number>.jpg, the same
            ' form frmUpdate3 writes.
            Assert.Equal("\" & row(6) & ".jpg", row(13))
            Assert.True(File.Exists("image2/" & row(6) & ".jpg"))
            Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ChangesOneRowOrSeveral()
        Dim main As frmMain = Seeded()
        Try
            InDeliveries(main.納期個別,
                Sub(f)
                    SelectParts(f, "ボルト")
                    Answering(Sub() f.納期変更UToolStripMenuItem.PerformClick(),
                        Sub(d)
                            Dim x As frmUpdate3 = CType(d, frmUpdate3)
                            ' frmUpdate3 loads the row: the eight-digit due date split into year
                            ' and month, the note, and the state 未納.
                            Assert.Equal({"山田製作所", "ボルト", Due(-1).Substring(0, 4), Due(-1).Substring(4, 2), "急ぎ", "未納"},
                                         {x.ComboBox1.Text, x.TextBox1.Text, x.TextBox3.Text, x.ComboBox2.Text, x.RichTextBox1.Text, x.ComboBox3.Text})
                            ' 未納 keeps the shipment date inputs disabled.
                            Assert.False(x.TextBox8.Enabled)
                            x.TextBox1.Text = "ボルトM8"
                            x.TextBox6.Text = "10"
                            ' Choosing 完納 checks RadioButton3 through ComboBox3's handler.
                            ' TextBox8, ComboBox6 and ComboBox5 still hold today from Load, so
                            ' XShipment is stored as today's yyyyMMdd.
                            x.ComboBox3.Text = "完納"
                            Handle(x, "変更_Click")
                        End Sub)
                    ' The row, now 完納, has left the 未納 list, which was rebuilt when the dialog
                    ' closed.
                    Assert.Equal({"ナット", "ワッシャ", "ピン"}, Parts(f.ListView1))
                    ' Several rows go to frmUpdate3_2.
                    SelectParts(f, "ナット", "ピン")
                    Answering(Sub() f.納期変更UToolStripMenuItem.PerformClick(), Sub(d)
                                                                                 Assert.IsType(Of frmUpdate3_2)(d)
                                                                                 d.Close()
                                                                             End Sub)
                End Sub)
            Assert.Equal({"ボルトM8", "10", "完納", Date.Today.ToString("yyyyMMdd")},
                         Rows("SELECT XParts,XNumber2,XState,XShipment FROM DeriveryData WHERE XDrawno='ボルト-1'")(0))
            Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeletesTheSelectedRowsAndTheirDrawings()
        Dim main As frmMain = Seeded()
        File.Copy(NewPicture(), "image2/9.jpg")
        Execute("UPDATE DeriveryData SET XImage='\9.jpg' WHERE XParts='ナット'")
        Try
            InDeliveries(main.納期個別,
                Sub(f)
                    SelectParts(f, "ナット", "ピン")
                    ' No deletes nothing and leaves the edit lock free.
                    Answering(Sub() f.納期削除DToolStripMenuItem.PerformClick(), No)
                    Assert.Equal(4, f.ListView1.Items.Count)
                    Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
                    ' With Yes, the box names the number of selected rows, 2.
                    Assert.Equal({"これらの2個のレコードを削除してもよろしいですか？"},
                                 Answering(Sub() f.納期削除DToolStripMenuItem.PerformClick(), Yes))
                    Assert.Equal({"ボルト", "ワッシャ"}, Parts(f.ListView1))
                End Sub)
            Assert.Empty(Rows("SELECT * FROM DeriveryData WHERE XParts IN ('ナット','ピン')"))
            ' The deleted row's drawing file in image2 is removed as well.
            Assert.False(File.Exists("image2/9.jpg"))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PrintsTheRedRowsWithTheVisibleColumns()
        Dim main As frmMain = Seeded()
        Try
            InDeliveries(main.納期全件,
                Sub(f)
                    Dim dialog As Form = Nothing
                    ' Backspace, a colour key, turns ピン red.
                    SelectParts(f, "ピン")
                    Handle(f, "ListView1_KeyPress", New KeyPressEventArgs(ChrW(8)))
                    Answering(Sub() f.納期印刷納期切れRToolStripMenuItem.PerformClick(),
                        Sub(d)
                            Dim x As frmPrint = CType(d, frmPrint)
                            ' The preview draws its pages.
                            x.Refresh()
                            Dim printed As New List(Of String)
                            For Each page As List(Of String()) In x.PageRows()
                                For Each cells As String() In page
                                    ' Each printed row has 12 cells; cell 2 is the part name.
                                    Assert.Equal(12, cells.Length)
                                    printed.Add(cells(2))
                                Next
                            Next
                            ' Only red rows print: the two overdue rows and ピン, made red above.
                            ' The yellow rows are left out.
                            Assert.Equal({"シャフト", "ボルト", "ピン"}, printed)
                            Dim preview As New PreviewPrintController()
                            x.PrintDocument1.PrintController = preview
                            ' PreviewPrintController renders in memory, so Print runs through
                            ' every page without a printer, and its page count must equal
                            ' PageRows.
                            x.PrintDocument1.Print()
                            Assert.Equal(x.PageRows().Count, preview.GetPreviewPageInfo().Length)
                            x.Close()
                            dialog = x
                        End Sub)
                    Assert.Equal(1, intDeriveryPrintCheck)
                    Assert.True(dialog.IsDisposed)
                End Sub)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DueDateIsAFourDigitYearDateOr至急()
        Dim main As frmMain = Seeded()
        Try
            InDeliveries(main.納期全件,
                Sub(f)
                    Dim register =
                        Sub(strYear As String, bln至急 As Boolean)
                            Answering(Sub() f.納期登録IToolStripMenuItem1.PerformClick(),
                                Sub(d)
                                    Dim x As frmInsert3 = CType(d, frmInsert3)
                                    x.ComboBox1.Text = "テスト工業"
                                    x.TextBox1.Text = "軸" & strYear
                                    x.TextBox2.Text = "J-1"
                                    x.TextBox3.Text = strYear
                                    x.ComboBox2.Text = "03"
                                    x.ComboBox4.Text = "05"
                                    ' RadioButton2 is 至急. When it is checked, 0至急 is stored in
                                    ' place of the date.
                                    x.RadioButton2.Checked = bln至急
                                    If strYear.Length = 4 Then
                                        Handle(x, "登録_Click")
                                    Else
                                        Assert.Equal({"納期の年は4桁で入力するようにして下さい。"}, Answering(Sub() Handle(x, "登録_Click"), OK))
                                        x.Close()
                                    End If
                                End Sub)
                        End Sub
                    register("2025", False)
                    register("2026", True)
                    register("25", False)
                End Sub)
            ' The year, month and day typed as 2025, 03 and 05 are stored joined together as
            ' 20250305.
            Assert.Equal({"20250305"}, Rows("SELECT XDerivery FROM DeriveryData WHERE XParts='軸2025'")(0))
            Assert.Equal({"0至急"}, Rows("SELECT XDerivery FROM DeriveryData WHERE XParts='軸2026'")(0))
            ' The refused row was never written.
            Assert.Empty(Rows("SELECT * FROM DeriveryData WHERE XParts='軸25'"))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DoneWithoutADateIsRefusedAsFrmUpdate3_2RefusesIt()
        Dim main As frmMain = Seeded()
        Const strRefused As String = "出荷日の年は4桁で入力するようにして下さい。"
        Try
            InDeliveries(main.納期個別,
                Sub(f)
                    SelectParts(f, "ボルト")
                    Answering(Sub() f.納期変更UToolStripMenuItem.PerformClick(),
                        Sub(d)
                            Dim x As frmUpdate3 = CType(d, frmUpdate3)
                            x.ComboBox3.Text = "完納"
                            ' An empty year fails the four-digit check, so both dialogs refuse 完納
                            ' alike.
                            x.TextBox8.Text = ""
                            Assert.Equal({strRefused}, Answering(Sub() Handle(x, "変更_Click"), OK))
                            x.Close()
                        End Sub)
                    SelectParts(f, "ボルト", "ピン")
                    Answering(Sub() f.納期変更UToolStripMenuItem.PerformClick(),
                        Sub(d)
                            Dim x As frmUpdate3_2 = CType(d, frmUpdate3_2)
                            x.ComboBox3.Text = "完納"
                            x.TextBox8.Text = ""
                            Assert.Equal({strRefused}, Answering(Sub() Handle(x, "変更_Click"), OK))
                            x.Close()
                        End Sub)
                End Sub)
            ' No row except the seeded done one became 完納.
            Assert.Empty(Rows("SELECT * FROM DeriveryData WHERE XState='完納' AND XParts<>'ギア'"))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RowsWithEmptyColumnsAreListedByEveryLoadSearchAndHistory()
        Dim main As frmMain = Seeded()
        ' One row for each column that is left empty, named after that column. The NULLs are set
        ' after the insert.
        For Each strParts As String In {"品名無", "図番無", "納期無", "状態無", "出荷無"}
            AddDelivery("山田製作所", strParts, Due(0))
        Next
        ' A done row of 出荷無 as well, so its history holds two rows.
        AddDelivery("山田製作所", "出荷無", "20200101", "完納")
        Execute("UPDATE DeriveryData SET XParts=NULL WHERE XParts='品名無'")
        Execute("UPDATE DeriveryData SET XDrawno=NULL WHERE XParts='図番無'")
        Execute("UPDATE DeriveryData SET XDerivery=NULL WHERE XParts='納期無'")
        Execute("UPDATE DeriveryData SET XState=NULL WHERE XParts='状態無'")
        Execute("UPDATE DeriveryData SET XShipment=NULL WHERE XParts='出荷無' AND XState='未納'")
        ' Each load runs in Answering with no answer, so an error box fails the test.
        Dim Quietly = Sub(action As Action) Answering(action)
        Try
            InDeliveries(main.納期個別,
                Sub(f)
                    ' Eight 未納 rows: the four seeded ones plus four new ones. 状態無 has no state, so
                    ' the 未納 list leaves it out.
                    Assert.Equal(8, f.ListView1.Items.Count)
                    ' A row with a NULL 品名 is listed with an empty name.
                    Assert.Contains("", Parts(f.ListView1))
                    Assert.Contains("図番無", Parts(f.ListView1))
                    Quietly(Sub() SelectParts(f, "出荷無"))
                    Assert.Equal(2, f.ListView2.Items.Count)
                    ' 全て lists this year's rows, the one without a state as due.
                    Quietly(Sub() f.ToolStripComboBox2.SelectedIndex = 2)
                    Assert.Contains("", Parts(f.ListView1))
                    ' The row without a state counts as due today, so it is yellow.
                    Assert.Equal(Color.Yellow, ColourOf(f, "状態無"))
                    Quietly(Sub() SelectParts(f, "状態無"))
                    ' Its history holds only itself, since no other row has its part name.
                    Assert.Equal(1, f.ListView2.Items.Count)
                    SelectParts(f, "ナット")
                    Answering(Sub() f.納期削除DToolStripMenuItem.PerformClick(), Yes)
                    Assert.Contains("", Parts(f.ListView1))
                    Assert.DoesNotContain("ナット", Parts(f.ListView1))
                    f.ComboBox1.Text = "会社名"
                    f.TextBox1.Text = "山田"
                    Quietly(Sub() f.検索.PerformClick())
                    ' All ten rows of the first company: its five seeded rows minus the deleted
                    ' ナット, the five new rows, and the done 出荷無.
                    Assert.Equal(10, f.ListView1.Items.Count)
                    Assert.Equal(Color.Yellow, ColourOf(f, "状態無"))
                    f.ComboBox1.Text = "品名"
                    f.TextBox1.Text = "無"
                    Quietly(Sub() f.検索.PerformClick())
                    ' 品名 containing 無 matches 図番無, 納期無, 状態無 and both 出荷無 rows. 品名無's name is NULL,
                    ' so it does not match.
                    Assert.Equal(5, f.ListView1.Items.Count)
                    f.ComboBox1.Text = "図番"
                    Quietly(Sub() f.検索.PerformClick())
                    ' 図番 containing 無 matches 品名無-1, 納期無-1, 状態無-1 and both 出荷無-1, since those
                    ' drawing numbers kept their 無. 図番無's is NULL, so there are again five.
                    Assert.Equal(5, f.ListView1.Items.Count)
                    Quietly(Sub() f.ToolStripComboBox2.SelectedIndex = 0)
                    ' Back to 未納: the eight rows less the deleted ナット.
                    Assert.Equal(7, f.ListView1.Items.Count)
                    ' 納期変更 of several rows rebuilds the 未納 list, then the 全て list, over the same rows.
                    For Each intList As Integer In {0, 2}
                        Quietly(Sub() f.ToolStripComboBox2.SelectedIndex = intList)
                        Dim intCount As Integer = f.ListView1.Items.Count
                        SelectParts(f, "図番無", "ワッシャ")
                        ' 変更 runs after the answer, so an error box on close meets Answering, not this answer.
                        Answering(Sub() f.納期変更UToolStripMenuItem.PerformClick(), Sub(d) d.BeginInvoke(New Action(Sub() Handle(d, "変更_Click"))))
                        ' The list rebuilt after the change has as many rows as it had before.
                        Assert.Equal(intCount, f.ListView1.Items.Count)
                    Next
                    ' The lock is free after each change.
                    Assert.Equal("0", Rows("SELECT XEditCheck FROM EDitData")(0)(0))
                End Sub)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnEditHeldByAnotherPcNamesThatPc()
        Dim main As frmMain = Seeded()
        ' Another PC holds the lock, so both register and change must refuse with its name.
        Execute("UPDATE EDitData SET XEditCheck='1',XPcName='OTHERPC'")
        Try
            InDeliveries(main.納期個別,
                Sub(f)
                    Const strHeld As String = "PC名「OTHERPC」が編集中です。しばらくお待ち下さい。"
                    Assert.Equal({strHeld}, Answering(Sub() f.納期登録IToolStripMenuItem1.PerformClick(), OK))
                    SelectParts(f, "ボルト")
                    ' A change is refused with the same box.
                    Assert.Equal({strHeld}, Answering(Sub() f.納期変更UToolStripMenuItem.PerformClick(), OK))
                End Sub)
        Finally
            main.Close()
        End Try
    End Sub

End Class
