Option Explicit On
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions
Imports System.IO
''' <summary>
''' Dialog that sets 未納 or 完納 and a shipment date on the rows selected in X_frmMain2B.ListView1. On
''' close it rebuilds that list, marking rows due today or tomorrow Yellow and overdue rows Red.
''' </summary>
Public Class frmUpdate3_2
    ''' <summary>
    ''' Shared by both Catch blocks for the log file. Each use opens the writer, writes the
    ''' timestamp line and the message, and closes it, so no file stays open between errors and the
    ''' field holds only a closed writer afterwards.
    ''' </summary>
    Private TextFile As StreamWriter
    ''' <summary>
    ''' Starts at 0 for every new instance of the dialog. It is a field rather than a local because
    ''' it carries 変更_Click's outcome across the Me.Close call into the FormClosed handler, which
    ''' runs after the click handler has set it.
    ''' </summary>
    Dim intUpdateCheck As Integer = 0
    ''' <summary>
    ''' Rebuilds the main list only if 変更 succeeded, then clears the edit-lock row in EDitData.
    ''' </summary>
    Private Sub frmUpdate3_2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The wait cursor covers both the optional reload and the lock release. It goes back to
        ' Arrow only after the whole Try block, including Catch and Finally, has finished.
        Cursor.Current = Cursors.WaitCursor
        ' One connection object serves two phases. It is opened for the reload and closed, then
        ' opened again for the EDitData update. Finally disposes it whichever way the handler
        ' ends.
        Dim oSqlCon As New SqlCeConnection()      'DataBaseに接続
        Try
            Dim oSqlCmd As SqlCeCommand               'DataBaseへ命令(SQL)を送る準備
            ' Outer reader over DeriveryData. It stays open for the whole row loop while the
            ' PartsData and ImageData readers below run their own queries on the same connection,
            ' and the values read from it feed those queries.
            Dim oSqlDataRd As SqlCeDataReader         'DataBaseに働きかける機能
            ' Reads PartsData for the current delivery row. When exactly one part matches, it
            ' reads twice per row: first to count rows and collect stock values, then again to
            ' fetch the part's column 5 for the image lookup.
            Dim oSqlDataRd2 As SqlCeDataReader        'DataBaseに働きかける機能
            ' Reads ImageData for one part. It is opened and closed inside the PartsData loop, so
            ' at most three readers are open at once.
            Dim oSqlDataRd3 As SqlCeDataReader        'DataBaseに働きかける機能
            Dim strDBPath As String                   'Data Source
            ' Reset to 0 for every delivery row, then incremented once per PartsData row, so it
            ' ends as the number of parts that matched that row's key.
            Dim intPartsCount As Integer
            ' Set to 1 by the first ImageData row found for the current delivery row. When it
            ' stays 0, a single empty subitem is added so the image column still exists.
            Dim intImageFound As Integer
            ' Used only in the filtered branch: 1 when the row passes the ComboBox3 date test, 0
            ' otherwise. It is reset at the top of each row, so a match on one row never carries
            ' into the next.
            Dim intDateMatch As Integer
            ' GetFullPath resolves "./Database1.sdf" against the process's current directory, so
            ' the file is found beside the exe only while that is the working directory.
            strDBPath = Path.GetFullPath("./Database1.sdf")                  'exeのあるフォルダからの相対パス
            ' Rebuilds the list only after 変更 succeeded. Otherwise the code goes straight to
            ' releasing the edit row.
            If intUpdateCheck = 1 Then
#Region "Update"
                ' A new ListViewItem is created for every row read. This variable holds only the
                ' one being built until it is added to X_frmMain2B.ListView1.
                Dim item As ListViewItem
                ' Both flags are 0 or 1. They are set inside the row loop when any unfinished row
                ' is coloured, and read after the loop to enable or disable the three due-date
                ' print items for the list as a whole.
                Dim intDueSoon As Integer
                Dim intOverdue As Integer
                ' Column 4 is the delivery date text from reader column 3. The sorter is set
                ' before items are added, so the list keeps this order. ToolStripComboBox1 text
                ' "昇順" gives ascending, and any other text gives descending.
                X_frmMain2B.ListView1.ListViewItemSorter = New ListViewItemComparer(4, X_frmMain2B.ToolStripComboBox1.Text)
                ' Clearing the items also empties SelectedItems, which is why the per-row change
                ' and delete menu items are disabled after the reload rather than left as they
                ' were.
                X_frmMain2B.ListView1.Items.Clear()   'ListViewの内容クリア
                X_frmMain2B.ListView2.Items.Clear()
                ' The 未納 list shows every row of that state. Any other list also keeps only rows
                ' whose date matches ToolStripComboBox3; see the filter in the Else branch.
                If X_frmMain2B.ToolStripComboBox2.Text = "未納" Then
                    ' The connection string is set each time before Open, so the same object can
                    ' be reopened later for the lock release.
                    oSqlCon.ConnectionString = "Data Source=" & strDBPath & ";"
                    oSqlCon.Open()
                    ' Mode 1 limits the query to the company selected in X_frmMain.ListView1, so
                    ' that list must still have a selection. Mode 2 covers all companies. Any
                    ' other value leaves oSqlCmd Nothing, and ExecuteReader throws into the Catch.
                    If intfrmMain2BCheck = 1 Then
                        ' This branch is entered only when ToolStripComboBox2 reads 未納, so the
                        ' first arm is the one taken here and the state parameter is 未納.
                        If X_frmMain2B.ToolStripComboBox2.Text = "未納" Or X_frmMain2B.ToolStripComboBox2.Text = "完納" Then
                            oSqlCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XState=@XState ORDER BY XDerivery,XCompany", oSqlCon)
                            ' The first column of the row selected in X_frmMain.ListView1 is
                            ' passed as XCompany.
                            oSqlCmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                            oSqlCmd.Parameters.AddWithValue("@XState", X_frmMain2B.ToolStripComboBox2.Text)
                        Else
                            oSqlCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany ORDER BY XDerivery,XCompany", oSqlCon)
                            oSqlCmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                        End If
                    ElseIf intfrmMain2BCheck = 2 Then
                        If X_frmMain2B.ToolStripComboBox2.Text = "未納" Or X_frmMain2B.ToolStripComboBox2.Text = "完納" Then
                            oSqlCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XState=@XState ORDER BY XDerivery,XCompany", oSqlCon)
                            oSqlCmd.Parameters.AddWithValue("@XState", X_frmMain2B.ToolStripComboBox2.Text)
                        Else
                            oSqlCmd = New SqlCeCommand("SELECT * FROM DeriveryData ORDER BY XDerivery,XCompany", oSqlCon)
                        End If
                    End If
                    oSqlDataRd = oSqlCmd.ExecuteReader()
                    intOverdue = 0
                    intDueSoon = 0
                    While oSqlDataRd.Read()
                        ' Each row of the outer reader becomes one list item with fixed subitem
                        ' positions. Text is column 11, then come columns 0, 1, 2 and 3, two
                        ' state-dependent cells, columns 10 and 7, two stock cells, columns 5, 8
                        ' and 6, the ● marker, column 13, and the image cells from index 16.
                        item = New ListViewItem
                        ' Column 11 is the row's state text, the same value the colour tests below
                        ' compare with 完納. A null state becomes an empty item text.
                        If oSqlDataRd.IsDBNull(11) = True Then
                            item.Text = ""
                        Else
                            item.Text = oSqlDataRd.GetString(11)
                        End If
                        ' Column 0 is read without a null check. The same value is passed as
                        ' XCompany to the PartsData and ImageData queries further down, so a null
                        ' here throws and ends the reload in the Catch.
                        item.SubItems.Add(oSqlDataRd.GetString(0))
                        If oSqlDataRd.IsDBNull(1) = True Then
                            item.SubItems.Add("")
                        Else
                            item.SubItems.Add(oSqlDataRd.GetString(1))
                        End If
                        If oSqlDataRd.IsDBNull(2) = True Then
                            item.SubItems.Add("")
                        Else
                            item.SubItems.Add(oSqlDataRd.GetString(2))
                        End If
                        ' Column 3 holds the date text that fills SubItems(4), the column the
                        ' sorter orders by. Only a non-null date is tested for the Yellow or Red
                        ' colour, so a null date leaves the row uncoloured.
                        If oSqlDataRd.IsDBNull(3) = True Then
                            item.SubItems.Add("")
                        Else
                            item.SubItems.Add(oSqlDataRd.GetString(3))
                            ' Only the Year, Month and Day parts are used.
                            Dim dtToday As DateTime = DateTime.Now                                      '現在の時刻を取得する
                            ' AddDays(1) rolls over month and year ends. On the last day of a
                            ' month, the tomorrow text carries the next month with day "01", and
                            ' on the last day of the year it carries the next year.
                            Dim dtTomorrow As DateTime = DateTime.Now.AddDays(1)
                            ' Dates are compared as yyyyMMdd text. Padding month and day to two
                            ' digits keeps it 8 characters, so equality works and text order
                            ' follows calendar order. Rows not yet 完納 that are due today or
                            ' tomorrow turn Yellow.
                            If oSqlDataRd.GetString(3) = dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Or oSqlDataRd.GetString(3) = dtTomorrow.Year & dtTomorrow.Month.ToString.PadLeft(2, "0"c) & dtTomorrow.Day.ToString.PadLeft(2, "0"c) Then
                                ' OrElse stops before GetString(11) when the state is null, so a
                                ' null state counts as not 完納 and the row is still coloured. A 完納
                                ' row keeps the default colour even when its date is today.
                                If oSqlDataRd.IsDBNull(11) = True OrElse oSqlDataRd.GetString(11) <> "完納" Then
                                    item.BackColor = Color.Yellow
                                    X_frmMain2B.納期印刷2日前YToolStripMenuItem.Enabled = True
                                    intDueSoon = 1
                                End If
                            ElseIf oSqlDataRd.GetString(3) <= dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Then
                                If oSqlDataRd.IsDBNull(11) = True OrElse oSqlDataRd.GetString(11) <> "完納" Then
                                    item.BackColor = Color.Red
                                    X_frmMain2B.納期印刷納期切れRToolStripMenuItem.Enabled = True
                                    intOverdue = 1
                                End If
                            End If
                        End If
                        ' Each state adds exactly two subitems. 未納 adds columns 4 and 9. 完納 and 全て
                        ' add column 12, then column 4 or "4/9" joined. This keeps later indices
                        ' fixed for 変更_Click, which reads column 4 from SubItems(5) or
                        ' SubItems(6).
                        If X_frmMain2B.ToolStripComboBox2.Text = "未納" Then
                            If oSqlDataRd.IsDBNull(4) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(4))
                            End If
                            If oSqlDataRd.IsDBNull(9) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(9))
                            End If
                        ElseIf X_frmMain2B.ToolStripComboBox2.Text = "完納" Then
                            If oSqlDataRd.IsDBNull(12) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(12))
                            End If
                            If oSqlDataRd.IsDBNull(4) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(4))
                            End If
                        ElseIf X_frmMain2B.ToolStripComboBox2.Text = "全て" Then
                            If oSqlDataRd.IsDBNull(12) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(12))
                            End If
                            ' Example: column 4 "12" with column 9 "3" gives "12/3". With column 9
                            ' null it gives "12". With column 4 null the cell is empty even if
                            ' column 9 has a value. 変更_Click splits this text at the first "/".
                            If oSqlDataRd.IsDBNull(4) = True Then
                                item.SubItems.Add("")
                            ElseIf oSqlDataRd.IsDBNull(9) = True Then
                                item.SubItems.Add(oSqlDataRd.GetString(4))
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(4) & "/" & oSqlDataRd.GetString(9))
                            End If
                        End If
                        ' Column 10 fills SubItems(7), and column 7, below, fills SubItems(8).
                        If oSqlDataRd.IsDBNull(10) = True Then
                            item.SubItems.Add("")
                        Else
                            item.SubItems.Add(oSqlDataRd.GetString(10))
                        End If
                        If oSqlDataRd.IsDBNull(7) = True Then
                            item.SubItems.Add("")
                        Else
                            item.SubItems.Add(oSqlDataRd.GetString(7))
                        End If
                        ' The PartsData key depends on a full-width digit. ３ matches company and
                        ' XDrawno, ２ matches company and XParts, and １ matches all three. Mode 1
                        ' takes the digit from the row selected in X_frmMain, mode 2 from reader
                        ' column 8. The ASCII digits 1 to 3 match none of these.
                        If intfrmMain2BCheck = 1 Then
                            ' In mode 1 the digit comes from the third column of X_frmMain's
                            ' selected row, so it is the same for every delivery row. An empty
                            ' cell makes Substring throw into the Catch.
                            If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", oSqlCon)
                                oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                            ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                                oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", oSqlCon)
                                oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                            ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", oSqlCon)
                                oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                            End If
                        ElseIf intfrmMain2BCheck = 2 Then
                            ' Mode 2 reads the key digit per row from column 8, so rows of
                            ' different companies in one list can use different keys. Substring(0,
                            ' 1) throws on an empty column 8, and the reload stops in the Catch.
                            If oSqlDataRd.GetString(8).Substring(0, 1) = "３" Then
                                oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", oSqlCon)
                                oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                            ElseIf oSqlDataRd.GetString(8).Substring(0, 1) = "２" Then
                                oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", oSqlCon)
                                oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                            ElseIf oSqlDataRd.GetString(8).Substring(0, 1) = "１" Then
                                oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", oSqlCon)
                                oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                            End If
                        End If
                        ' This first pass only counts matching parts and gathers stock values. The
                        ' reader is closed before any subitem is added, so the second PartsData
                        ' query below runs on a fresh reader.
                        oSqlDataRd2 = oSqlCmd.ExecuteReader()
                        intPartsCount = 0
                        Dim intDoneStock As Integer = 0
                        Dim intUndoneStock As Integer = 0

                        Dim intAnyDoneStock As Integer = 0
                        Dim intAnyUndoneStock As Integer = 0
                        ' intPartsCount counts the matching parts rows. intDoneStock and
                        ' intUndoneStock keep the last row's values, which are shown only when
                        ' exactly one row matched. intAnyDoneStock and intAnyUndoneStock record
                        ' whether any row had a non-zero value.
                        While oSqlDataRd2.Read()
                            If oSqlDataRd2.IsDBNull(3) = False Then
                                ' GetString returns text, and assigning it to an Integer converts
                                ' it at runtime. A non-numeric value throws and ends the reload in
                                ' the Catch.
                                intDoneStock = oSqlDataRd2.GetString(3)
                                ' Once a flag is 1 it is never cleared for this row, so a later
                                ' row with 0 does not undo it. Example: three parts with done
                                ' stock 0, 4 and 0 leave intDoneStock at 0 but intAnyDoneStock at
                                ' 1, so the cell shows 有.
                                If intDoneStock <> 0 And intAnyDoneStock = 0 Then
                                    intAnyDoneStock = 1
                                End If
                            End If
                            If oSqlDataRd2.IsDBNull(4) = False Then
                                intUndoneStock = oSqlDataRd2.GetString(4)
                                If intUndoneStock <> 0 And intAnyUndoneStock = 0 Then
                                    intAnyUndoneStock = 1
                                End If
                            End If
                            ' Every matching parts row is counted, including rows whose stock
                            ' columns are both null.
                            intPartsCount = intPartsCount + 1
                        End While
                        oSqlDataRd2.Close()
                        ' With no parts row, both cells show "-". With one row, they show the
                        ' numbers. With several rows, each shows 有 if any row was non-zero,
                        ' including negative values, and 無 otherwise.
                        If intPartsCount = 0 Then
                            item.SubItems.Add("-")
                            item.SubItems.Add("-")
                        ElseIf intPartsCount = 1 Then
                            ' The Integer is added as its text, so 5 becomes "5". These two cells
                            ' are SubItems(9) and SubItems(10).
                            item.SubItems.Add(intDoneStock)
                            item.SubItems.Add(intUndoneStock)
                        Else

                            If intAnyDoneStock = 1 Then
                                item.SubItems.Add("有")
                            Else
                                item.SubItems.Add("無")
                            End If
                            If intAnyUndoneStock = 1 Then
                                item.SubItems.Add("有")
                            Else
                                item.SubItems.Add("無")
                            End If
                        End If
                        ' Column 5 fills SubItems(11). The ● test below reads the same column
                        ' again.
                        If oSqlDataRd.IsDBNull(5) = True Then
                            item.SubItems.Add("")
                        Else
                            item.SubItems.Add(oSqlDataRd.GetString(5))
                        End If
                        ' Column 8 is read without a null check and fills SubItems(12). In mode 2
                        ' it is also the source of the parts key digit.
                        item.SubItems.Add(oSqlDataRd.GetString(8))
                        ' GetInt32 needs column 6 to be an integer column. Its ToString gives
                        ' plain digits in SubItems(13), which 変更_Click reads back with CInt as
                        ' XAutono and the comparer parses with Integer.Parse.
                        item.SubItems.Add(oSqlDataRd.GetInt32(6).ToString)
                        ' Comparing a string with <> Nothing treats Nothing as "", so ● appears
                        ' only when column 5 is non-empty.
                        If oSqlDataRd.IsDBNull(5) = True Then
                            item.SubItems.Add("")
                        ElseIf oSqlDataRd.GetString(5) <> Nothing Then
                            item.SubItems.Add("●")
                        Else
                            item.SubItems.Add("")
                        End If
                        ' Column 13 fills SubItems(15), the last fixed cell before the image
                        ' cells.
                        If oSqlDataRd.IsDBNull(13) = True Then
                            item.SubItems.Add("")
                        Else
                            item.SubItems.Add(oSqlDataRd.GetString(13))
                        End If
                        ' The image cell is filled only when exactly one parts row matched.
                        ' intImageFound records whether an ImageData row was found. Each ImageData
                        ' row for the part's column 5 adds its column 3, so several images add
                        ' several subitems, and none adds one "".
                        If intPartsCount = 1 Then
                            ' The PartsData query is built again with the same key rules because
                            ' the counting reader was already closed. This pass needs the part's
                            ' column 5, which is used as XName for ImageData.
                            If intfrmMain2BCheck = 1 Then
                                If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                    oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                End If
                            ElseIf intfrmMain2BCheck = 2 Then
                                If oSqlDataRd.GetString(8).Substring(0, 1) = "３" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                ElseIf oSqlDataRd.GetString(8).Substring(0, 1) = "２" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                ElseIf oSqlDataRd.GetString(8).Substring(0, 1) = "１" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                    oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                End If
                            End If
                            oSqlDataRd2 = oSqlCmd.ExecuteReader()
                            intImageFound = 0
                            ' With intPartsCount at 1, this loop normally sees one row. If the
                            ' table changes between the two queries, each row read now adds its
                            ' own image cells.
                            While oSqlDataRd2.Read()
                                oSqlCmd = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", oSqlCon)
                                oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                oSqlCmd.Parameters.AddWithValue("@XName", oSqlDataRd2.GetString(5))
                                ' Opened while the outer reader and the parts reader are still
                                ' open, and closed before the next parts row is read.
                                oSqlDataRd3 = oSqlCmd.ExecuteReader()
                                While oSqlDataRd3.Read()
                                    If oSqlDataRd3.IsDBNull(3) = True Then
                                        item.SubItems.Add("")
                                    Else
                                        item.SubItems.Add(oSqlDataRd3.GetString(3))
                                    End If
                                    ' Set for each image row. All that matters is whether it ever
                                    ' became 1 for this delivery row.
                                    intImageFound = 1
                                End While
                                oSqlDataRd3.Close()
                            End While
                            oSqlDataRd2.Close()
                            If intImageFound = 0 Then
                                item.SubItems.Add("")
                            End If
                        Else
                            item.SubItems.Add("")
                        End If
                        ' The tooltip shows column 1, the same text as SubItems(2), with null
                        ' shown as empty.
                        item.ToolTipText = If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1))
                        X_frmMain2B.ListView1.Items.Add(item)
                    End While
                    ' The outer reader is not closed explicitly. Closing the connection ends this
                    ' phase, and the connection is reopened for the EDitData update below.
                    oSqlCon.Close()
                    ' After the reload nothing is selected, so the image, the text and the per-row
                    ' change and delete menu items are cleared or disabled.
                    X_frmMain2B.PictureBox1.ImageLocation = Nothing                   'PictureBoxの中をクリア
                    X_frmMain2B.PictureBox1.Image = Nothing
                    X_frmMain2B.画像_.Enabled = False
                    X_frmMain2B.RichTextBox1.Text = Nothing                          'テキストボックスを空にする。
                    X_frmMain2B.納期変更UToolStripMenuItem.Enabled = False
                    X_frmMain2B.納期変更UToolStripMenuItem1.Enabled = False
                    X_frmMain2B.納期削除DToolStripMenuItem.Enabled = False
                    X_frmMain2B.納期削除DToolStripMenuItem1.Enabled = False
                    ' Printing is offered only when the rebuilt list has at least one row.
                    If X_frmMain2B.ListView1.Items.Count <> 0 Then
                        X_frmMain2B.納期印刷PToolStripMenuItem.Enabled = True
                    Else
                        X_frmMain2B.納期印刷PToolStripMenuItem.Enabled = False
                    End If
                    ' These flags reset the print items from the whole list, overriding the
                    ' per-row enables. The combined overdue-and-due-soon item needs both kinds
                    ' present.
                    If intOverdue = 1 Then
                        X_frmMain2B.納期印刷納期切れRToolStripMenuItem.Enabled = True
                    Else
                        X_frmMain2B.納期印刷納期切れRToolStripMenuItem.Enabled = False
                    End If
                    If intDueSoon = 1 Then
                        X_frmMain2B.納期印刷2日前YToolStripMenuItem.Enabled = True
                    Else
                        X_frmMain2B.納期印刷2日前YToolStripMenuItem.Enabled = False
                    End If
                    ' Both flags must be 1, so a list with only overdue rows, or only due-soon
                    ' rows, leaves the combined print item disabled.
                    If intOverdue = 1 And intDueSoon = 1 Then
                        X_frmMain2B.納期印刷納期切れ2日前ToolStripMenuItem.Enabled = True
                    Else
                        X_frmMain2B.納期印刷納期切れ2日前ToolStripMenuItem.Enabled = False
                    End If
                    ' 在庫 is disabled because no row is selected after the reload.
                    X_frmMain2B.在庫.Enabled = False
                Else
                    ' Here ToolStripComboBox2 can be 完納, 全て or other text. The state-filtered
                    ' query runs for 完納 and the unfiltered one for 全て, and the date filter below
                    ' then narrows the rows.
                    oSqlCon.ConnectionString = "Data Source=" & strDBPath & ";"
                    oSqlCon.Open()
                    If intfrmMain2BCheck = 1 Then
                        If X_frmMain2B.ToolStripComboBox2.Text = "未納" Or X_frmMain2B.ToolStripComboBox2.Text = "完納" Then
                            oSqlCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XState=@XState ORDER BY XDerivery,XCompany", oSqlCon)
                            oSqlCmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                            oSqlCmd.Parameters.AddWithValue("@XState", X_frmMain2B.ToolStripComboBox2.Text)
                        Else
                            oSqlCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany ORDER BY XDerivery,XCompany", oSqlCon)
                            oSqlCmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                        End If
                    ElseIf intfrmMain2BCheck = 2 Then
                        If X_frmMain2B.ToolStripComboBox2.Text = "未納" Or X_frmMain2B.ToolStripComboBox2.Text = "完納" Then
                            oSqlCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XState=@XState ORDER BY XDerivery,XCompany", oSqlCon)
                            oSqlCmd.Parameters.AddWithValue("@XState", X_frmMain2B.ToolStripComboBox2.Text)
                        Else
                            oSqlCmd = New SqlCeCommand("SELECT * FROM DeriveryData ORDER BY XDerivery,XCompany", oSqlCon)
                        End If
                    End If
                    ' Rows come in the same order as in the 未納 branch, but each one is first
                    ' tested against ToolStripComboBox3, and only matches are built.
                    oSqlDataRd = oSqlCmd.ExecuteReader()
                    intOverdue = 0
                    intDueSoon = 0
                    While oSqlDataRd.Read()
                        intDateMatch = 0
                        ' Keeps a row when its date text equals ToolStripComboBox3 exactly, or
                        ' when its first four characters, the year, do. A row with no date is left out.
                        If oSqlDataRd.IsDBNull(3) = True Then
                        ElseIf oSqlDataRd.GetString(3) = X_frmMain2B.ToolStripComboBox3.Text Then
                            ' Example: if ComboBox3 holds a full 8-digit date, only rows with that
                            ' exact text match. If it holds four digits, the exact test fails for
                            ' 8-digit rows and the year test below decides. An empty combo matches
                            ' only rows whose date text is itself empty.
                            intDateMatch = 1
                        Else
                            ' Substring(0, 4) throws on text shorter than four characters. The
                            ' empty Catch treats that row as not matching, so the reload
                            ' continues.
                            Try
                                If oSqlDataRd.GetString(3).Substring(0, 4) = X_frmMain2B.ToolStripComboBox3.Text Then
                                    intDateMatch = 1
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                        ' A matching row is built with the same subitem layout as in the 未納
                        ' branch, so SubItems(13) still holds column 6 for 変更_Click.
                        If intDateMatch = 1 Then
                            item = New ListViewItem
                            If oSqlDataRd.IsDBNull(11) = True Then
                                item.Text = ""
                            Else
                                item.Text = oSqlDataRd.GetString(11)
                            End If
                            item.SubItems.Add(oSqlDataRd.GetString(0))
                            If oSqlDataRd.IsDBNull(1) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(1))
                            End If
                            If oSqlDataRd.IsDBNull(2) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(2))
                            End If
                            If oSqlDataRd.IsDBNull(3) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(3))
                                Dim dtToday As DateTime = DateTime.Now                                      '現在の時刻を取得する
                                Dim dtTomorrow As DateTime = DateTime.Now.AddDays(1)
                                ' The Yellow and Red rule is the same as in the 未納 branch, so the
                                ' overdue and due-soon flags count only rows that passed the date
                                ' filter.
                                If oSqlDataRd.GetString(3) = dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Or oSqlDataRd.GetString(3) = dtTomorrow.Year & dtTomorrow.Month.ToString.PadLeft(2, "0"c) & dtTomorrow.Day.ToString.PadLeft(2, "0"c) Then
                                    If oSqlDataRd.IsDBNull(11) = True OrElse oSqlDataRd.GetString(11) <> "完納" Then
                                        item.BackColor = Color.Yellow
                                        X_frmMain2B.納期印刷2日前YToolStripMenuItem.Enabled = True
                                        intDueSoon = 1
                                    End If
                                ElseIf oSqlDataRd.GetString(3) <= dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Then
                                    If oSqlDataRd.IsDBNull(11) = True OrElse oSqlDataRd.GetString(11) <> "完納" Then
                                        item.BackColor = Color.Red
                                        X_frmMain2B.納期印刷納期切れRToolStripMenuItem.Enabled = True
                                        intOverdue = 1
                                    End If
                                End If
                            End If
                            ' ToolStripComboBox2 decides the two state-dependent cells here too.
                            ' In this branch the 完納 and 全て layouts are the ones normally reached.
                            If X_frmMain2B.ToolStripComboBox2.Text = "未納" Then
                                If oSqlDataRd.IsDBNull(4) = True Then
                                    item.SubItems.Add("")
                                Else
                                    item.SubItems.Add(oSqlDataRd.GetString(4))
                                End If
                                If oSqlDataRd.IsDBNull(9) = True Then
                                    item.SubItems.Add("")
                                Else
                                    item.SubItems.Add(oSqlDataRd.GetString(9))
                                End If
                            ElseIf X_frmMain2B.ToolStripComboBox2.Text = "完納" Then
                                If oSqlDataRd.IsDBNull(12) = True Then
                                    item.SubItems.Add("")
                                Else
                                    item.SubItems.Add(oSqlDataRd.GetString(12))
                                End If
                                If oSqlDataRd.IsDBNull(4) = True Then
                                    item.SubItems.Add("")
                                Else
                                    item.SubItems.Add(oSqlDataRd.GetString(4))
                                End If
                            ElseIf X_frmMain2B.ToolStripComboBox2.Text = "全て" Then
                                If oSqlDataRd.IsDBNull(12) = True Then
                                    item.SubItems.Add("")
                                Else
                                    item.SubItems.Add(oSqlDataRd.GetString(12))
                                End If
                                If oSqlDataRd.IsDBNull(4) = True Then
                                    item.SubItems.Add("")
                                ElseIf oSqlDataRd.IsDBNull(9) = True Then
                                    item.SubItems.Add(oSqlDataRd.GetString(4))
                                Else
                                    item.SubItems.Add(oSqlDataRd.GetString(4) & "/" & oSqlDataRd.GetString(9))
                                End If
                            End If
                            If oSqlDataRd.IsDBNull(10) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(10))
                            End If
                            If oSqlDataRd.IsDBNull(7) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(7))
                            End If
                            If intfrmMain2BCheck = 1 Then
                                If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                    oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                End If
                            ElseIf intfrmMain2BCheck = 2 Then
                                If oSqlDataRd.GetString(8).Substring(0, 1) = "３" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                ElseIf oSqlDataRd.GetString(8).Substring(0, 1) = "２" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                ElseIf oSqlDataRd.GetString(8).Substring(0, 1) = "１" Then
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                    oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                End If
                            End If
                            ' The same two-pass parts lookup as above. It counts matches and
                            ' gathers stock first, then, for a single match, queries again for the
                            ' image name.
                            oSqlDataRd2 = oSqlCmd.ExecuteReader()
                            intPartsCount = 0
                            Dim intDoneStock As Integer = 0
                            Dim intUndoneStock As Integer = 0
                            Dim intAnyDoneStock As Integer = 0
                            Dim intAnyUndoneStock As Integer = 0
                            While oSqlDataRd2.Read()
                                If oSqlDataRd2.IsDBNull(3) = False Then
                                    intDoneStock = oSqlDataRd2.GetString(3)
                                    If intDoneStock <> 0 And intAnyDoneStock = 0 Then
                                        intAnyDoneStock = 1
                                    End If
                                End If
                                If oSqlDataRd2.IsDBNull(4) = False Then
                                    intUndoneStock = oSqlDataRd2.GetString(4)
                                    If intUndoneStock <> 0 And intAnyUndoneStock = 0 Then
                                        intAnyUndoneStock = 1
                                    End If
                                End If
                                intPartsCount = intPartsCount + 1
                            End While
                            oSqlDataRd2.Close()
                            If intPartsCount = 0 Then
                                item.SubItems.Add("-")
                                item.SubItems.Add("-")
                            ElseIf intPartsCount = 1 Then
                                ' With a single part the raw numbers appear. With several, 有 or 無
                                ' below summarises them.
                                item.SubItems.Add(intDoneStock)
                                item.SubItems.Add(intUndoneStock)
                            Else
                                If intAnyDoneStock = 1 Then
                                    item.SubItems.Add("有")
                                Else
                                    item.SubItems.Add("無")
                                End If
                                If intAnyUndoneStock = 1 Then
                                    item.SubItems.Add("有")
                                Else
                                    item.SubItems.Add("無")
                                End If
                            End If
                            If oSqlDataRd.IsDBNull(5) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(5))
                            End If
                            item.SubItems.Add(oSqlDataRd.GetString(8))
                            item.SubItems.Add(oSqlDataRd.GetInt32(6).ToString)
                            If oSqlDataRd.IsDBNull(5) = True Then
                                item.SubItems.Add("")
                            ElseIf oSqlDataRd.GetString(5) <> Nothing Then
                                item.SubItems.Add("●")
                            Else
                                item.SubItems.Add("")
                            End If
                            If oSqlDataRd.IsDBNull(13) = True Then
                                item.SubItems.Add("")
                            Else
                                item.SubItems.Add(oSqlDataRd.GetString(13))
                            End If
                            ' Image cells are added only for a single matching part. Zero or
                            ' several parts add one empty cell instead.
                            If intPartsCount = 1 Then
                                If intfrmMain2BCheck = 1 Then
                                    If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                        oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", oSqlCon)
                                        oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                        oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                    ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                                        oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", oSqlCon)
                                        oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                        oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                    ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                        oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", oSqlCon)
                                        oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                        oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                        oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                    End If
                                ElseIf intfrmMain2BCheck = 2 Then
                                    If oSqlDataRd.GetString(8).Substring(0, 1) = "３" Then
                                        oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", oSqlCon)
                                        oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                        oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                    ElseIf oSqlDataRd.GetString(8).Substring(0, 1) = "２" Then
                                        oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", oSqlCon)
                                        oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                        oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                    ElseIf oSqlDataRd.GetString(8).Substring(0, 1) = "１" Then
                                        oSqlCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", oSqlCon)
                                        oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                        oSqlCmd.Parameters.AddWithValue("@XParts", If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1)))
                                        oSqlCmd.Parameters.AddWithValue("@XDrawno", If(oSqlDataRd.IsDBNull(2), "", oSqlDataRd.GetString(2)))
                                    End If
                                End If
                                ' The parts reader is reopened here, and each row's column 5 is
                                ' used as XName for the ImageData query.
                                oSqlDataRd2 = oSqlCmd.ExecuteReader()
                                intImageFound = 0
                                While oSqlDataRd2.Read()
                                    oSqlCmd = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", oSqlCon)
                                    oSqlCmd.Parameters.AddWithValue("@XCompany", oSqlDataRd.GetString(0))
                                    oSqlCmd.Parameters.AddWithValue("@XName", oSqlDataRd2.GetString(5))
                                    oSqlDataRd3 = oSqlCmd.ExecuteReader()
                                    While oSqlDataRd3.Read()
                                        If oSqlDataRd3.IsDBNull(3) = True Then
                                            item.SubItems.Add("")
                                        Else
                                            item.SubItems.Add(oSqlDataRd3.GetString(3))
                                        End If
                                        intImageFound = 1
                                    End While
                                    oSqlDataRd3.Close()
                                End While
                                oSqlDataRd2.Close()
                                If intImageFound = 0 Then
                                    item.SubItems.Add("")
                                End If
                            Else
                                item.SubItems.Add("")
                            End If
                            item.ToolTipText = If(oSqlDataRd.IsDBNull(1), "", oSqlDataRd.GetString(1))
                            X_frmMain2B.ListView1.Items.Add(item)
                        End If
                    End While
                    ' The per-row menu items are reset after this branch as well, since the
                    ' cleared list has no selection.
                    oSqlCon.Close()
                    X_frmMain2B.PictureBox1.ImageLocation = Nothing                   'PictureBoxの中をクリア
                    X_frmMain2B.PictureBox1.Image = Nothing
                    X_frmMain2B.画像_.Enabled = False
                    X_frmMain2B.RichTextBox1.Text = Nothing                          'テキストボックスを空にする。
                    X_frmMain2B.納期変更UToolStripMenuItem.Enabled = False
                    X_frmMain2B.納期変更UToolStripMenuItem1.Enabled = False
                    X_frmMain2B.納期削除DToolStripMenuItem.Enabled = False
                    X_frmMain2B.納期削除DToolStripMenuItem1.Enabled = False
                    If X_frmMain2B.ListView1.Items.Count <> 0 Then
                        X_frmMain2B.納期印刷PToolStripMenuItem.Enabled = True
                    Else
                        X_frmMain2B.納期印刷PToolStripMenuItem.Enabled = False
                    End If
                    ' The print items are set from the filtered list only, so rows removed by the
                    ' date filter never enable them.
                    If intOverdue = 1 Then
                        X_frmMain2B.納期印刷納期切れRToolStripMenuItem.Enabled = True
                    Else
                        X_frmMain2B.納期印刷納期切れRToolStripMenuItem.Enabled = False
                    End If
                    If intDueSoon = 1 Then
                        X_frmMain2B.納期印刷2日前YToolStripMenuItem.Enabled = True
                    Else
                        X_frmMain2B.納期印刷2日前YToolStripMenuItem.Enabled = False
                    End If
                    If intOverdue = 1 And intDueSoon = 1 Then
                        X_frmMain2B.納期印刷納期切れ2日前ToolStripMenuItem.Enabled = True
                    Else
                        X_frmMain2B.納期印刷納期切れ2日前ToolStripMenuItem.Enabled = False
                    End If
                    X_frmMain2B.在庫.Enabled = False
                End If
#End Region         'Updateとき
            End If
            ' Runs on every close, with or without an update, and clears the edit-lock row
            ' XNo='1'. When the reload throws, the Catch releases it instead.
            oSqlCon.ConnectionString = "Data Source=" & strDBPath & ";"
            ' The connection was closed after the reload, or never opened when intUpdateCheck is
            ' 0, so it is opened here for this single statement.
            oSqlCon.Open()
            ' The WHERE clause names only XNo, so the row is reset to XEditCheck '0' and an empty
            ' XPcName whatever machine name it held.
            oSqlCmd = New SqlCeCommand("UPDATE EDitData SET XEditCheck='0',XPcName='' WHERE XNo='1'", oSqlCon)                  'EDitから自分を削除
            oSqlCmd.ExecuteNonQuery()
            oSqlCon.Close()
            ' Finally disposes the connection again. The lock release is the last database step of
            ' the handler.
            oSqlCon.Dispose()
        Catch ex As Exception
            ' Logs to logu.txt under strDirectory with the tag [納期変更2_1]. 変更_Click logs to
            ' logu.txt under the current directory. A missing file is created first, then the
            ' timestamp and message are appended.
            If System.IO.File.Exists(strDirectory & "\logu.txt") = True Then
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(DateTime.Now.ToString & "[納期変更2_1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(strDirectory & "\logu.txt")
                TextFile.Close()
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(DateTime.Now.ToString & "[納期変更2_1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            ' The message box comes after the log write, so the entry is on disk even while the
            ' user leaves the box open.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            ' Close is called in case the failure happened while the connection was still open
            ' during the reload.
            oSqlCon.Close()
            ReleaseEditLock()
        Finally
            ' Runs on success and failure alike, so the connection object is released whichever
            ' way the handler ends.
            oSqlCon.Dispose()
        End Try
        Cursor.Current = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Sets the font, the state combo and today's date as defaults before the dialog is shown.
    ''' </summary>
    Private Sub frmUpdate3_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor
        ' The width checked is the primary screen's, whichever screen the dialog opens on.
        If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width >= 1680 Then
            ' Screens 1680 pixels wide or wider get a 14-point font in the same face.
            Me.Font = New Font(Me.Font.Name, 14)           '初期値14
        End If
        ' Index 0 is 未納. Setting it raises SelectedIndexChanged, which disables the date inputs
        ' and checks RadioButton4 before the date defaults are filled.
        ComboBox3.SelectedIndex = 0
        ' Date.Now.Year converts to its digits as text, four for current years, so the default
        ' passes the 4-character rule in 変更_Click without editing.
        TextBox8.Text = Date.Now.Year
        ' Padding makes the text equal a combo item such as "03", because the month and day lists
        ' hold only two-digit values.
        ComboBox6.Text = Date.Now.Month.ToString.PadLeft(2, "0"c)
        ' Like the month, the day is padded, so day 5 becomes "05" and the text equals the combo
        ' item.
        ComboBox5.Text = Date.Now.Day.ToString.PadLeft(2, "0"c)
        Cursor.Current = Cursors.Arrow
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Enter moves focus to the next control, and Handled stops the key reaching the text box.
        If (e.KeyChar = ChrW(Keys.Enter)) Then
            ' The arguments are: forward, tab-stop controls only, include nested controls, and
            ' wrap to the first control after the last.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox8.Validating
        ' Matches a non-digit anywhere, which clears the text and shows a warning. An empty year
        ' passes. Validation is not cancelled, so focus still moves on.
        If Regex.IsMatch(TextBox8.Text, "[^0-9]+") = True Then
            ' Clearing leaves an empty year, which 変更_Click rejects with its 4-digit message when
            ' a date is to be written.
            TextBox8.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' 未納 writes no date, so the date inputs are disabled and RadioButton4, which writes "-",
        ' is forced. 完納 enables them and selects the date radio button.
        If ComboBox3.Text = Nothing Or ComboBox3.Text = "未納" Then
            TextBox8.Enabled = False
            ComboBox6.Enabled = False
            ComboBox5.Enabled = False
            RadioButton3.Enabled = False
            RadioButton4.Enabled = False
            RadioButton4.Checked = True
        Else
            TextBox8.Enabled = True
            ComboBox6.Enabled = True
            ComboBox5.Enabled = True
            RadioButton3.Enabled = True
            RadioButton4.Enabled = True
            ' Checking RadioButton3 makes 変更_Click build the date from TextBox8, ComboBox6 and
            ' ComboBox5.
            RadioButton3.Checked = True
        End If
    End Sub
    Private Sub 変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 変更.Click
        ' The 4-digit year rule applies only when a date is being written: 完納 with the date radio
        ' button. TextBox8_Validating clears non-digits, so an empty or short year is caught here.
        If ComboBox3.Text = "完納" And RadioButton3.Checked = True Then
            ' Length counts characters only, so "0123" passes and "123" fails. Checking for digits
            ' is left to TextBox8_Validating.
            If TextBox8.Text.Length <> 4 Then
                MsgBox("出荷日の年は4桁で入力するようにして下さい。", MsgBoxStyle.Exclamation, "メッセージ")
                Exit Sub
            End If
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim oSqlCon As New SqlCeConnection()      'DataBaseに接続
        Try
            Dim oSqlCmd As SqlCeCommand               'DataBaseへ命令(SQL)を送る準備
            Dim i As Integer
            ' The same relative path as in FormClosed, resolved against the current directory at
            ' the time of the click.
            oSqlCon.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"                  'exeのあるフォルダからの相対パス
            oSqlCon.Open()
            ' Runs once per selected row, and i - 1 is used because SelectedItems is zero-based.
            ' With nothing selected, no row changes, but the flag is still set and the list
            ' reloads on close.
            For i = 1 To X_frmMain2B.ListView1.SelectedItems.Count
                ' strShipment is rebuilt for each selected row and stays Nothing when neither
                ' radio button is checked.
                Dim strShipment As String = Nothing
                If RadioButton3.Checked = True Then
                    ' Builds the yyyyMMdd text written to XShipment. Month and
                    ' day come from two-digit combo items, so a 4-digit year gives 8 characters:
                    ' the year text, then "07" and "09", ends in "0709". The combos offer day 31
                    ' with any month, and the string is stored as built.
                    strShipment = TextBox8.Text.Trim & ComboBox6.Text & ComboBox5.Text
                ElseIf RadioButton4.Checked = True Then
                    strShipment = "-"
                End If
                ' The main list's state decides which cell holds column 4. It is SubItems(5) in
                ' the 未納 layout and SubItems(6) in the 完納 and 全て layouts, where 全て holds the
                ' joined "4/9" text.
                If X_frmMain2B.ToolStripComboBox2.Text <> "全て" Then
                    If ComboBox3.Text = "未納" Then
                        ' Choosing 未納 resets XNumber2 to '0' and XShipment to '-' whatever the
                        ' date inputs hold. ComboBox3_SelectedIndexChanged disables those inputs
                        ' for this state.
                        oSqlCmd = New SqlCeCommand("UPDATE DeriveryData SET XNumber2='0',XState=@XState,XShipment='-' WHERE XAutono=@XAutono", oSqlCon)        '修正
                        oSqlCmd.Parameters.AddWithValue("@XState", ComboBox3.Text)
                        ' SubItems(13) holds reader column 6, the integer added with GetInt32
                        ' during the reload, and it is parsed here as XAutono. Every row builder
                        ' must add the same number of subitems before it, or this index reads
                        ' another column.
                        oSqlCmd.Parameters.AddWithValue("@XAutono", CInt(X_frmMain2B.ListView1.SelectedItems(i - 1).SubItems(13).Text))
                    ElseIf X_frmMain2B.ToolStripComboBox2.Text = "未納" Then
                        oSqlCmd = New SqlCeCommand("UPDATE DeriveryData SET XNumber2=@XNumber2,XState=@XState,XShipment=@XShipment WHERE XAutono=@XAutono", oSqlCon)        '修正
                        ' In the 未納 layout, column 4 is SubItems(5). In the 完納 layout, column 12
                        ' comes first, so column 4 is at SubItems(6).
                        oSqlCmd.Parameters.AddWithValue("@XNumber2", X_frmMain2B.ListView1.SelectedItems(i - 1).SubItems(5).Text)
                        oSqlCmd.Parameters.AddWithValue("@XState", ComboBox3.Text)
                        ' If() turns a Nothing strShipment, which happens when neither radio button
                        ' is checked, into "" so the parameter always has a value.
                        oSqlCmd.Parameters.AddWithValue("@XShipment", If(strShipment, ""))
                        oSqlCmd.Parameters.AddWithValue("@XAutono", CInt(X_frmMain2B.ListView1.SelectedItems(i - 1).SubItems(13).Text))
                    Else
                        oSqlCmd = New SqlCeCommand("UPDATE DeriveryData SET XNumber2=@XNumber2,XState=@XState,XShipment=@XShipment WHERE XAutono=@XAutono", oSqlCon)        '修正
                        oSqlCmd.Parameters.AddWithValue("@XNumber2", X_frmMain2B.ListView1.SelectedItems(i - 1).SubItems(6).Text)
                        oSqlCmd.Parameters.AddWithValue("@XState", ComboBox3.Text)
                        oSqlCmd.Parameters.AddWithValue("@XShipment", If(strShipment, ""))
                        oSqlCmd.Parameters.AddWithValue("@XAutono", CInt(X_frmMain2B.ListView1.SelectedItems(i - 1).SubItems(13).Text))
                    End If
                Else
                    ' In the 全て list, SubItems(6) holds reader column 4 and column 9 joined by
                    ' "/", or column 4 alone, or "". The loop keeps the characters before the
                    ' first "/" in strNumber1, so XNumber2 gets column 4 as in the other lists.
                    ' Example: "12/3" gives strNumber1 "12" and strNumber2 "3". With "",
                    ' strNumber1 stays Nothing and is written as "".
                    Dim strNumbers As String = X_frmMain2B.ListView1.SelectedItems(i - 1).SubItems(6).Text
                    Dim strNumber1 As String = Nothing
                    Dim strNumber2 As String = Nothing
                    Dim intI2 As Integer = 0
                    Dim intSlashFound As Integer = 0
                    ' One character is read per pass until intI2 reaches the length, so an empty
                    ' string skips the loop entirely.
                    While strNumbers.Length <> intI2
                        ' Once the first "/" has set intSlashFound, every later character,
                        ' including another "/", goes to strNumber2. Example: "1/2/3" gives
                        ' strNumber1 "1" and strNumber2 "2/3".
                        If strNumbers.Substring(intI2, 1) <> "/" And intSlashFound = 0 Then             'メモで書いた「/」はいる
                            If strNumber1 = Nothing Then
                                strNumber1 = strNumbers.Substring(intI2, 1)
                            Else
                                strNumber1 = strNumber1 & strNumbers.Substring(intI2, 1)
                            End If
                        ElseIf intSlashFound <> 0 Then
                            If strNumber2 = Nothing Then
                                strNumber2 = strNumbers.Substring(intI2, 1)
                            Else
                                strNumber2 = strNumber2 & strNumbers.Substring(intI2, 1)
                            End If
                        Else
                            ' The first "/" itself is dropped and goes to neither part.
                            intSlashFound = 1
                        End If
                        intI2 = intI2 + 1
                    End While
                    ' As in the other lists, 未納 writes fixed values and ignores the split text.
                    If ComboBox3.Text = "未納" Then
                        oSqlCmd = New SqlCeCommand("UPDATE DeriveryData SET XNumber2='0',XState=@XState,XShipment='-' WHERE XAutono=@XAutono", oSqlCon)        '修正
                        oSqlCmd.Parameters.AddWithValue("@XState", ComboBox3.Text)
                        oSqlCmd.Parameters.AddWithValue("@XAutono", CInt(X_frmMain2B.ListView1.SelectedItems(i - 1).SubItems(13).Text))
                    Else
                        oSqlCmd = New SqlCeCommand("UPDATE DeriveryData SET XNumber2=@XNumber2,XState=@XState,XShipment=@XShipment WHERE XAutono=@XAutono", oSqlCon)        '修正
                        ' A text starting with "/" leaves strNumber1 as Nothing, so XNumber2 is
                        ' written as "".
                        oSqlCmd.Parameters.AddWithValue("@XNumber2", If(strNumber1, ""))
                        oSqlCmd.Parameters.AddWithValue("@XState", ComboBox3.Text)
                        oSqlCmd.Parameters.AddWithValue("@XShipment", If(strShipment, ""))
                        oSqlCmd.Parameters.AddWithValue("@XAutono", CInt(X_frmMain2B.ListView1.SelectedItems(i - 1).SubItems(13).Text))
                    End If
                End If
                ' Each selected row is written by its own statement with no transaction. If one
                ' throws, rows already written stay changed. The flag below is then not set, the
                ' form stays open and the error is logged.
                oSqlCmd.ExecuteNonQuery()
            Next
            ' Reached only after every selected row's UPDATE has run.
            oSqlCon.Close()
            oSqlCon.Dispose()
            ' Set only after every UPDATE has run. FormClosed reads this flag to decide whether to
            ' rebuild the main delivery list, so closing through 閉じる or after a failed update
            ' leaves that list as it was.
            intUpdateCheck = 1
            ' Me.Close raises FormClosed within this same call, so the reload and the lock release
            ' run before 変更_Click returns.
            Me.Close()
        Catch ex As Exception
            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString & "[納期変更2_2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString & "[納期変更2_2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        Finally
            oSqlCon.Dispose()
        End Try
        Cursor.Current = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Closing here still raises FormClosed, which clears the edit-lock row. The reload runs only
    ''' if intUpdateCheck was already 1.
    ''' </summary>
    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' An instance is set as X_frmMain2B.ListView1.ListViewItemSorter in FormClosed. The ListView
    ''' calls Compare on pairs of items, and the sign of the result sets their order.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' An index into SubItems, where SubItems(0) is the item text. FormClosed passes 4, the
        ''' date column.
        ''' </summary>
        Private _column As Integer
        ''' <summary>
        ''' The constructor sets only Ascending or Descending.
        ''' </summary>
        Private _order As SortOrder
        ''' <summary>
        ''' strChecked is the sort-order text. Only "昇順" means ascending.
        ''' </summary>
        Public Sub New(ByVal col As Integer, ByVal strChecked As String)
            _column = col
            ' The comparison is exact, so any other text, including an empty combo, gives
            ' Descending.
            If strChecked = "昇順" Then
                _order = SortOrder.Ascending
            Else
                _order = SortOrder.Descending
            End If
        End Sub
        ''' <summary>
        ''' Column 13, the integer XAutono, compares as numbers. The listed columns compare as text,
        ''' which puts yyyyMMdd dates in calendar order. Any other column leaves result 0, so items
        ''' tie.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer = 0
            Dim itemX As ListViewItem = CType(x, ListViewItem)
            Dim itemY As ListViewItem = CType(y, ListViewItem)
            ' FormClosed builds the comparer with column 4, so the text branch below is the one
            ' used for this list.
            If _column = 9999 Then
                result = DateTime.Compare(DateTime.Parse(itemX.SubItems(_column).Text), _
                   DateTime.Parse(itemY.SubItems(_column).Text))
            ElseIf _column = 0 Or _column = 1 Or _column = 2 Or _column = 3 Or _column = 4 Or _column = 5 Or _column = 6 Or _column = 7 Or _column = 8 Or _column = 9 Or _column = 10 Or _column = 11 Or _column = 12 Or _column = 14 Or _column = 15 Or _column = 16 Then
                ' String.Compare works on text, so numbers in a text column sort by characters:
                ' "10" comes before "9". For the yyyyMMdd dates in column 4, this text order
                ' matches calendar order.
                result = String.Compare(itemX.SubItems(_column).Text, itemY.SubItems(_column).Text)
            ElseIf _column = 13 Then
                ' Only the sign of the difference matters. "12" against "3" gives 9, so 12 sorts
                ' after 3, unlike text order. Non-numeric text makes Integer.Parse throw.
                result =
   Integer.Parse(itemX.SubItems(_column).Text) - Integer.Parse(itemY.SubItems(_column).Text)
            End If
            ' Descending negates the ascending result.
            If _order = SortOrder.Descending Then
                ' In descending order, an item that would come first in ascending order is placed
                ' after the other.
                result = -result
            ElseIf _order = SortOrder.None Then
                result = 0
            End If
            ' A zero result means the comparer treats the two items as equal.
            Return result
        End Function
    End Class
End Class
