' Keeps the delivery-schedule form's list, detail panes and menus in step with two user actions.
' Changing the row selection in ListView1 sets the due-date edit/delete menus and the stock
' button, shows the selected row's image and memo, and may fill ListView2 with that row's delivery
' history. Changing ToolStripComboBox2 retitles and resizes columns 5 and 6, and for "未納" rebuilds
' ListView1 from DeriveryData, adding PartsData stock figures and an ImageData name to each row.
' The selection handler reads ListView1 subitems by fixed index (1, 2, 3, 9, 10, 11, 12, 15, 16),
' so it depends on the column order the combo handler builds. Both handlers open their own
' SqlCeConnection to Database1.sdf, resolved against the current working directory.
Imports System.Data.SqlServerCe
Imports System.IO
Partial Public Class frmMain2B
    Inherits System.Windows.Forms.Form

    'ログの書き込み準備

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        '選択されているアイテムが0だった場合
        If ListView1.SelectedItems.Count = 0 Then
            ' With nothing selected, the four edit/delete menu items, the stock button and the
            ' image button are all disabled, and the image, memo and document list are emptied, so
            ' no stale detail stays visible.
            Me.納期変更UToolStripMenuItem.Enabled = False
            Me.納期変更UToolStripMenuItem1.Enabled = False
            Me.納期削除DToolStripMenuItem.Enabled = False
            Me.納期削除DToolStripMenuItem1.Enabled = False
            Me.在庫.Enabled = False
            Me.PictureBox1.ImageLocation = Nothing '画像の初期化
            Me.PictureBox1.Image = Nothing
            Me.画像_.Enabled = False
            Me.RichTextBox1.Text = Nothing '編集内容の初期化
            Me.ListView2.Items.Clear() '書類一覧の初期化
            Exit Sub
        End If

        ' The edit/delete menus are enabled for one or more selected rows, and stay enabled in the
        ' multi-select branch below.
        Me.納期変更UToolStripMenuItem.Enabled = True
        Me.納期変更UToolStripMenuItem1.Enabled = True
        Me.納期削除DToolStripMenuItem.Enabled = True
        Me.納期削除DToolStripMenuItem1.Enabled = True
        '選択されているアイテムが0でない場合
        If ListView1.SelectedItems.Count <> 1 Then
            ' When several rows are selected no single row's detail can be shown, so the detail
            ' panes are cleared the same way as for an empty selection.
            Me.在庫.Enabled = False

            Me.PictureBox1.ImageLocation = Nothing '画像の初期化
            Me.PictureBox1.Image = Nothing
            Me.画像_.Enabled = False
            Me.RichTextBox1.Text = Nothing '編集内容の初期化
            Me.ListView2.Items.Clear() '書類一覧の初期化
            Exit Sub

        Else  '１つ選択された場合

            ' SubItems(9) and SubItems(10) hold the two stock values written by the combo handler,
            ' which puts "-" in both only when no PartsData row matched, so the stock button is
            ' enabled whenever either value is anything else.
            If Me.ListView1.SelectedItems(0).SubItems(9).Text <> "-" Or Me.ListView1.SelectedItems(0).SubItems(10).Text <> "-" Then
                Me.在庫.Enabled = True
            Else
                Me.在庫.Enabled = False
            End If

            ' In VB, comparing a String to Nothing with = also matches an empty string, so a blank
            ' drawing column counts as having no value here.
            If Me.ListView1.SelectedItems(0).SubItems(15).Text = Nothing Then  '図面の欄になにも入ってない場合
                If Me.ListView1.SelectedItems(0).SubItems(16).Text = Nothing Then  '部品の欄になにも入ってない場合
                    Me.PictureBox1.ImageLocation = Nothing '画像の初期化
                    Me.PictureBox1.Image = Nothing
                    Me.画像_.Enabled = False
                Else  '部品の欄に値が入っている場合
                    ' The stored name is appended straight after "\image" with no separator added,
                    ' so the subitem text must carry its own leading path part.
                    Me.PictureBox1.ImageLocation = strDirectory + "\image" + Me.ListView1.SelectedItems(0).SubItems(16).Text '画像の位置から呼び出す
                    Me.画像_.Enabled = True
                End If

            Else '図面の欄に値が入っていた場合
                ' The drawing column (SubItems(15)) takes priority over the parts column
                ' (SubItems(16)) and is loaded from the "\image2" folder instead.
                Me.PictureBox1.ImageLocation = strDirectory + "\image2" + Me.ListView1.SelectedItems(0).SubItems(15).Text
                Me.画像_.Enabled = True
            End If

            ' SubItems(11) holds the memo text (reader column 5 in the combo handler), which the
            ' "●" marker column also reflects.
            Me.RichTextBox1.Text = Me.ListView1.SelectedItems(0).SubItems(11).Text


            ' "有" or "無" appear only when several PartsData rows matched, and in that case no
            ' history query runs and ListView2 keeps whatever it held before.
            If Me.ListView1.SelectedItems(0).SubItems(9).Text = "有" Or Me.ListView1.SelectedItems(0).SubItems(9).Text = "無" Then

            Else
                ' A new connection is made for each selection change and is disposed in Finally on
                ' every path, including an exception.
                Dim database1Connection As New SqlCeConnection()
                Try
                    ' The sorter is installed before the rows are added; column index 1 and the
                    ' ToolStripComboBox1 text are passed to ListViewItemComparer.
                    Me.ListView2.ListViewItemSorter = New ListViewItemComparer(1, ToolStripComboBox1.Text)
                    '書類の欄のクリア
                    Me.ListView2.Items.Clear()

                    ' GetFullPath resolves the relative path against the process's current
                    ' directory, not the executable's folder.
                    Dim DBPath As String = System.IO.Path.GetFullPath("./Database1.sdf") 'フォルダを選択
                    database1Connection.ConnectionString = "Data Source=" & DBPath & ";" 'データベースパスの指定
                    database1Connection.Open()
                    '今選択されたリストに対してどの様な条件で表示するか
                    Dim database1Command1 As SqlCeCommand
                    ' The first character of SubItems(12) (reader column 8) picks the match rule:
                    ' "３" matches company plus drawing number, "２" company plus parts, "１" all
                    ' three; these are the same three rules the combo handler uses for PartsData.
                    ' An empty SubItems(12) makes Substring throw, and the exception is caught,
                    ' leaving ListView2 cleared.
                    If Me.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "３" Then
                        database1Command1 = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XDrawno=@XDrawno ORDER BY XDerivery DESC", database1Connection)
                        ' SubItems(1), (2) and (3) hold reader columns 0, 1 and 2 of the row, so
                        ' the parameters reuse the row's own key values.
                        database1Command1.Parameters.AddWithValue("@XCompany", Me.ListView1.SelectedItems(0).SubItems(1).Text)
                        database1Command1.Parameters.AddWithValue("@XDrawno", Me.ListView1.SelectedItems(0).SubItems(3).Text)
                    ElseIf Me.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "２" Then
                        database1Command1 = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XParts=@XParts ORDER BY XDerivery DESC", database1Connection)
                        database1Command1.Parameters.AddWithValue("@XCompany", Me.ListView1.SelectedItems(0).SubItems(1).Text)
                        database1Command1.Parameters.AddWithValue("@XParts", Me.ListView1.SelectedItems(0).SubItems(2).Text)

                    ElseIf Me.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "１" Then
                        database1Command1 = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno ORDER BY XDerivery DESC", database1Connection)
                        database1Command1.Parameters.AddWithValue("@XCompany", Me.ListView1.SelectedItems(0).SubItems(1).Text)
                        database1Command1.Parameters.AddWithValue("@XParts", Me.ListView1.SelectedItems(0).SubItems(2).Text)
                        database1Command1.Parameters.AddWithValue("@XDrawno", Me.ListView1.SelectedItems(0).SubItems(3).Text)
                    End If

                    ' History rows come newest first because the query sorts by XDerivery
                    ' descending.
                    Dim database1Reader1 As SqlCeDataReader = database1Command1.ExecuteReader()
                    '一度でも出ない場合は戻る
                    While database1Reader1.Read()
                        ' Each ListView2 row shows reader columns 11, 3, 12, 4, 10 and 7 in that
                        ' order, with NULL shown as an empty string; GetString requires each
                        ' column to be a string type.
                        Dim listitem As ListViewItem = New ListViewItem
                        If database1Reader1.IsDBNull(11) Then
                            listitem.Text() = ""
                        Else
                            listitem.Text() = database1Reader1.GetString(11)
                        End If
                        If database1Reader1.IsDBNull(3) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader1.GetString(3))
                        End If
                        If database1Reader1.IsDBNull(12) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader1.GetString(12))
                        End If
                        If database1Reader1.IsDBNull(4) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader1.GetString(4))
                        End If

                        If database1Reader1.IsDBNull(10) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader1.GetString(10))
                        End If
                        ''入庫数
                        If database1Reader1.IsDBNull(7) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader1.GetString(7))
                        End If
                        ' Rows are added as they are read, so ListView2 fills incrementally from
                        ' the open reader.
                        Me.ListView2.Items.Add(listitem)

                    End While
                    database1Connection.Close()
                    database1Connection.Dispose()
                Catch ex As Exception
                Finally
                    ' Finally disposes the connection on every exit path, including after an
                    ' exception in the empty Catch.
                    database1Connection.Dispose()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ListView1 for the state chosen in ToolStripComboBox2 and resets the dependent
    ''' panes, menus and ToolStripComboBox3; errors are logged to logu.txt and shown in a message
    ''' box.
    ''' </summary>
    Friend Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        Dim RecentCommand As SqlCeCommand

        ' The wait cursor is put back after the Try block, so it is restored even when an
        ' exception is caught.
        Cursor.Current = Cursors.WaitCursor

        Dim database1Connection As New SqlCeConnection()
        Try
            Dim intWidth As Integer
            ' Column widths follow the primary screen's width, whichever screen the form is on;
            ' for example a 1366-pixel-wide screen falls in the ">= 1200" band and gets 90.
            intWidth = Screen.PrimaryScreen.Bounds.Width

            If ToolStripComboBox2.Text = "未納" Then
                If intWidth >= 1600 Then
                    ListView1.Columns(6).Width = 95
                ElseIf intWidth >= 1200 Then
                    ListView1.Columns(6).Width = 90
                Else
                    ListView1.Columns(6).Width = 80
                End If
                ListView1.Columns(5).Text = "注文数"
                ListView1.Columns(6).Text = "納品数"
            ElseIf ToolStripComboBox2.Text = "完納" Then
                If intWidth >= 1600 Then
                    ListView1.Columns(6).Width = 95
                ElseIf intWidth >= 1200 Then
                    ListView1.Columns(6).Width = 90
                Else
                    ListView1.Columns(6).Width = 80
                End If
                ListView1.Columns(5).Text = "出荷日"
                ListView1.Columns(6).Text = "注文数"
            ElseIf ToolStripComboBox2.Text = "全て" Then
                ' For "全て" the wide widths apply only when the form is maximized, since column 6
                ' then shows the combined "注文数/納品数" text.
                If Me.WindowState = FormWindowState.Maximized Then
                    If intWidth >= 1600 Then
                        ListView1.Columns(6).Width = 160
                    ElseIf intWidth >= 1200 Then
                        ListView1.Columns(6).Width = 150
                    Else
                        ListView1.Columns(6).Width = 80
                    End If
                Else
                    ListView1.Columns(6).Width = 95
                End If
                ListView1.Columns(5).Text = "出荷日"
                ListView1.Columns(6).Text = "注文数/納品数"
            End If
            ' Only "未納" queries the database here; for "完納" and "全て" this handler changes only the
            ' headers and ToolStripComboBox3.
            If ToolStripComboBox2.Text = "未納" Then
                ' Column 4 holds the due-date key, so the new sorter works on it.
                Me.ListView1.ListViewItemSorter = New ListViewItemComparer(4, ToolStripComboBox1.Text)
                ListView1.Items.Clear()
                ListView2.Items.Clear()
                Dim DBPath As String = System.IO.Path.GetFullPath("./Database1.sdf") 'フォルダを選択
                database1Connection.ConnectionString = "Data Source=" & DBPath & ";" 'データベースパスの指定
                database1Connection.Open()
                '今選択されたリストに対してどの様な条件で表示するか
                If intfrmMain2BCheck = 1 Then
                    If ToolStripComboBox2.Text = "未納" Or ToolStripComboBox2.Text = "完納" Then
                        RecentCommand = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XState=@XState ORDER BY XDerivery,XCompany", database1Connection)
                        RecentCommand.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                        RecentCommand.Parameters.AddWithValue("@XState", ToolStripComboBox2.Text)
                    Else
                        RecentCommand = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany ORDER BY XDerivery,XCompany", database1Connection)
                        RecentCommand.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                    End If
                ElseIf intfrmMain2BCheck = 2 Then
                    If ToolStripComboBox2.Text = "未納" Or ToolStripComboBox2.Text = "完納" Then
                        RecentCommand = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XState=@XState ORDER BY XDerivery,XCompany", database1Connection)
                        RecentCommand.Parameters.AddWithValue("@XState", ToolStripComboBox2.Text)
                    Else
                        RecentCommand = New SqlCeCommand("SELECT * FROM DeriveryData ORDER BY XDerivery,XCompany", database1Connection)
                    End If
                End If
                ' This outer reader stays open while further PartsData and ImageData commands run
                ' on the same connection for each row.
                Dim database1Reader As SqlCeDataReader = RecentCommand.ExecuteReader()
                ' intOverdue becomes 1 if any row not "完納" is overdue. intDueSoon becomes 1 if any such row
                ' is due today or tomorrow. Both drive the print menu states after the loop.
                Dim intOverdue As Integer = 0
                Dim intDueSoon As Integer = 0
                While database1Reader.Read
                    ' Text is reader column 11 and SubItems(1) to (4) are columns 0 to 3, so
                    ' SubItems(1) is company, (2) parts, (3) drawing number and (4) the due date,
                    ' the indices the selection handler relies on; column 0 is read without a NULL
                    ' check.
                    Dim listitem As ListViewItem = New ListViewItem
                    If database1Reader.IsDBNull(11) Then
                        listitem.Text() = ""
                    Else
                        listitem.Text() = database1Reader.GetString(11)
                    End If
                    listitem.SubItems.Add(database1Reader.GetString(0))
                    If database1Reader.IsDBNull(1) Then
                        listitem.SubItems.Add("")
                    Else
                        listitem.SubItems.Add(database1Reader.GetString(1))
                    End If
                    If database1Reader.IsDBNull(2) Then
                        listitem.SubItems.Add("")
                    Else
                        listitem.SubItems.Add(database1Reader.GetString(2))
                    End If
                    If database1Reader.IsDBNull(3) Then
                        listitem.SubItems.Add("")
                    Else
                        listitem.SubItems.Add(database1Reader.GetString(3))
                        ' Only the year, month and day of today and tomorrow are used to build the
                        ' comparison keys.
                        Dim dtToday As DateTime = Date.Now

                        Dim dtTomorrow As DateTime = dtToday.AddDays(1)
                        ' The key is built as year, then month and day padded to two digits; for
                        ' example month 3 and day 5 become "03" and "05", giving an eight-digit
                        ' key compared as text with column 3. A key equal to today or tomorrow
                        ' colors a row yellow unless its state is "完納".
                        If database1Reader.GetString(3) = (dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c)) Or database1Reader.GetString(3) = (dtTomorrow.Year & dtTomorrow.Month.ToString.PadLeft(2, "0"c) & dtTomorrow.Day.ToString.PadLeft(2, "0"c)) Then
                            If database1Reader.GetString(11) = "完納" Then

                            Else
                                listitem.BackColor = Color.Yellow
                                Me.納期印刷2日前YToolStripMenuItem.Enabled = True
                                intDueSoon = 1
                            End If
                        ElseIf (database1Reader.GetString(3) <= (dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c))) Then
                            If database1Reader.GetString(11) = "完納" Then

                            Else
                                listitem.BackColor = Color.Red
                                Me.納期印刷納期切れRToolStripMenuItem.Enabled = True
                                intOverdue = 1
                            End If
                        Else

                        End If
                    End If
                    ' These two subitems fill SubItems(5) and (6) under the headers set above:
                    ' "未納" shows columns 4 and 9, while "完納" and "全て" show column 12 and then
                    ' column 4.
                    If ToolStripComboBox2.Text = "未納" Then
                        If database1Reader.IsDBNull(4) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader.GetString(4))
                        End If
                        If database1Reader.IsDBNull(9) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader.GetString(9))
                        End If
                    ElseIf ToolStripComboBox2.Text = "完納" Then
                        If database1Reader.IsDBNull(12) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader.GetString(12))
                        End If
                        If database1Reader.IsDBNull(4) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader.GetString(4))
                        End If
                    ElseIf ToolStripComboBox2.Text = "全て" Then
                        If database1Reader.IsDBNull(12) Then
                            listitem.SubItems.Add("")
                        Else
                            listitem.SubItems.Add(database1Reader.GetString(12))
                        End If
                        If database1Reader.IsDBNull(4) Then
                            listitem.SubItems.Add("")
                        Else
                            If database1Reader.IsDBNull(9) Then
                                listitem.SubItems.Add(database1Reader.GetString(4))
                            Else
                                ' "全て" joins columns 4 and 9 with a slash, so "10" and "4" show as
                                ' "10/4", or only "10" when column 9 is NULL.
                                listitem.SubItems.Add(database1Reader.GetString(4) + "/" + database1Reader.GetString(9))
                            End If

                        End If
                    End If

                    ''納品数
                    If database1Reader.IsDBNull(10) Then
                        ' SubItems(7) and SubItems(8) take reader columns 10 and 7.
                        listitem.SubItems.Add("")
                    Else
                        listitem.SubItems.Add(database1Reader.GetString(10))
                    End If
                    ''入庫数
                    If database1Reader.IsDBNull(7) Then
                        listitem.SubItems.Add("")
                    Else
                        listitem.SubItems.Add(database1Reader.GetString(7))
                    End If
                    ' The PartsData match rule comes from the first character of SubItems(2) of
                    ' X_frmMain's selected row in scope 1, but from each row's own column 8 in
                    ' scope 2; NULL parts or drawing values are matched as empty strings.
                    If intfrmMain2BCheck = 1 Then
                        If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                            RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", database1Connection)
                            RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                            RecentCommand.Parameters.AddWithValue("@XDrawno", If(database1Reader.IsDBNull(2), "", database1Reader.GetString(2)))
                        ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                            RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", database1Connection)
                            RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                            RecentCommand.Parameters.AddWithValue("@XParts", If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1)))
                        ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                            RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", database1Connection)
                            RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                            RecentCommand.Parameters.AddWithValue("@XParts", If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1)))
                            RecentCommand.Parameters.AddWithValue("@XDrawno", If(database1Reader.IsDBNull(2), "", database1Reader.GetString(2)))
                        End If
                    ElseIf intfrmMain2BCheck = 2 Then
                        If database1Reader.GetString(8).Substring(0, 1) = "３" Then
                            RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", database1Connection)
                            RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                            RecentCommand.Parameters.AddWithValue("@XDrawno", If(database1Reader.IsDBNull(2), "", database1Reader.GetString(2)))
                        ElseIf database1Reader.GetString(8).Substring(0, 1) = "２" Then
                            RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", database1Connection)
                            RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                            RecentCommand.Parameters.AddWithValue("@XParts", If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1)))
                        ElseIf database1Reader.GetString(8).Substring(0, 1) = "１" Then
                            RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", database1Connection)
                            RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                            RecentCommand.Parameters.AddWithValue("@XParts", If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1)))
                            RecentCommand.Parameters.AddWithValue("@XDrawno", If(database1Reader.IsDBNull(2), "", database1Reader.GetString(2)))
                        End If
                    End If
                    ' count2 counts the matching parts rows. intDoneStock and intUndoneStock end up holding
                    ' the last row's values. intAnyDoneStock and intAnyUndoneStock become 1 if any row had a
                    ' non-zero value. The text columns are converted to Integer on assignment, so
                    ' non-numeric text throws.
                    Dim database1Reader2 As SqlCeDataReader = RecentCommand.ExecuteReader()
                    Dim count2 As Integer = 0
                    Dim intDoneStock As Integer = 0
                    Dim intAnyDoneStock As Integer = 0
                    Dim intUndoneStock As Integer = 0
                    Dim intAnyUndoneStock As Integer = 0
                    While database1Reader2.Read
                        count2 = count2 + 1
                        If database1Reader2.IsDBNull(3) Then

                        Else
                            intDoneStock = database1Reader2.GetString(3)
                            If intDoneStock <> 0 And intAnyDoneStock = 0 Then
                                intAnyDoneStock = 1
                            End If
                        End If
                        If database1Reader2.IsDBNull(4) Then
                            Continue While
                        Else
                            intUndoneStock = database1Reader2.GetString(4)
                            If intUndoneStock <> 0 And intAnyUndoneStock = 0 Then
                                intAnyUndoneStock = 1
                            End If
                        End If
                    End While
                    database1Reader2.Close()

                    ' These two subitems become SubItems(9) and (10): no match gives "-" and "-",
                    ' one match gives that row's two numbers, for example 3 and 0, and several
                    ' matches give "有" or "無" per column depending on whether any value was
                    ' non-zero. The selection handler reads these to enable the stock button and
                    ' to decide whether to load history.
                    If count2 = 0 Then
                        listitem.SubItems.Add("-")
                        listitem.SubItems.Add("-")
                    ElseIf count2 = 1 Then
                        ' The Integer values are converted to text when added as subitems.
                        listitem.SubItems.Add(intDoneStock)
                        listitem.SubItems.Add(intUndoneStock)
                    Else
                        If intAnyDoneStock = 1 Then
                            listitem.SubItems.Add("有")
                        Else
                            listitem.SubItems.Add("無")
                        End If
                        If intAnyUndoneStock = 1 Then
                            listitem.SubItems.Add("有")
                        Else
                            listitem.SubItems.Add("無")
                        End If
                    End If
                    ' SubItems(11) holds the memo from column 5, which the selection handler
                    ' copies into RichTextBox1.
                    listitem.SubItems.Add(If(database1Reader.IsDBNull(5), "", database1Reader.GetString(5)))
                    ' SubItems(12) keeps column 8 whole; its first character is the match code
                    ' read by the selection handler.
                    listitem.SubItems.Add(database1Reader.GetString(8))
                    ' Column 6 is read as Int32, not as a string like the others.
                    listitem.SubItems.Add(database1Reader.GetInt32(6).ToString())
                    If database1Reader.IsDBNull(5) Then
                        listitem.SubItems.Add("")
                    Else
                        ' Because "<> Nothing" also treats an empty string as Nothing, only a
                        ' non-empty memo gets the "●" marker in SubItems(14).
                        If database1Reader.GetString(5) <> Nothing Then
                            listitem.SubItems.Add("●")
                        Else
                            listitem.SubItems.Add("")
                        End If
                    End If

                    ' SubItems(15) holds the drawing image name from column 13, which the
                    ' selection handler loads from the "\image2" folder.
                    If database1Reader.IsDBNull(13) Then
                        listitem.SubItems.Add("")
                    Else
                        listitem.SubItems.Add(database1Reader.GetString(13))
                    End If

                    ' Only when exactly one PartsData row matched is the same query run again to
                    ' find an image name, which lands in SubItems(16); otherwise an empty
                    ' placeholder keeps that index filled.
                    If count2 = 1 Then
                        If intfrmMain2BCheck = 1 Then
                            If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", database1Connection)
                                RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                                RecentCommand.Parameters.AddWithValue("@XDrawno", If(database1Reader.IsDBNull(2), "", database1Reader.GetString(2)))
                            ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                                RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", database1Connection)
                                RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                                RecentCommand.Parameters.AddWithValue("@XParts", If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1)))
                            ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", database1Connection)
                                RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                                RecentCommand.Parameters.AddWithValue("@XParts", If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1)))
                                RecentCommand.Parameters.AddWithValue("@XDrawno", If(database1Reader.IsDBNull(2), "", database1Reader.GetString(2)))
                            End If
                        ElseIf intfrmMain2BCheck = 2 Then
                            If database1Reader.GetString(8).Substring(0, 1) = "３" Then
                                RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", database1Connection)
                                RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                                RecentCommand.Parameters.AddWithValue("@XDrawno", If(database1Reader.IsDBNull(2), "", database1Reader.GetString(2)))
                            ElseIf database1Reader.GetString(8).Substring(0, 1) = "２" Then
                                RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", database1Connection)
                                RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                                RecentCommand.Parameters.AddWithValue("@XParts", If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1)))
                            ElseIf database1Reader.GetString(8).Substring(0, 1) = "１" Then
                                RecentCommand = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", database1Connection)
                                RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                                RecentCommand.Parameters.AddWithValue("@XParts", If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1)))
                                RecentCommand.Parameters.AddWithValue("@XDrawno", If(database1Reader.IsDBNull(2), "", database1Reader.GetString(2)))
                            End If
                        End If
                        Dim database1Reader3 As SqlCeDataReader = RecentCommand.ExecuteReader()
                        Dim exist As Integer = 0
                        While database1Reader3.Read
                            ' For each PartsData row the ImageData lookup uses the row's company
                            ' and the parts row's column 5, and every match appends its column 3,
                            ' so several matches add subitems beyond index 16.
                            RecentCommand = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", database1Connection)
                            RecentCommand.Parameters.AddWithValue("@XCompany", database1Reader.GetString(0))
                            RecentCommand.Parameters.AddWithValue("@XName", database1Reader3.GetString(5))
                            Dim database1Reader4 As SqlCeDataReader = RecentCommand.ExecuteReader()
                            While database1Reader4.Read
                                If database1Reader4.IsDBNull(3) Then
                                    listitem.SubItems.Add("")
                                Else
                                    listitem.SubItems.Add(database1Reader4.GetString(3))
                                End If
                                exist = 1
                            End While
                            database1Reader4.Close()
                        End While
                        database1Reader3.Close()
                        ' With no ImageData match, an empty subitem still fills index 16, so the
                        ' selection handler finds it and treats it as no parts image.
                        If exist = 0 Then
                            listitem.SubItems.Add("")
                        End If
                    Else
                        listitem.SubItems.Add("")
                    End If
                    ' The tooltip shows the parts value from column 1, or nothing when it is NULL.
                    listitem.ToolTipText = If(database1Reader.IsDBNull(1), "", database1Reader.GetString(1))
                    Me.ListView1.Items.Add(listitem)
                End While
                database1Connection.Close()
                database1Connection.Dispose()

                ' The list was rebuilt with no selection, so the detail panes and edit/delete
                ' menus are reset to match an empty selection.
                Me.PictureBox1.ImageLocation = Nothing '画像の初期化
                Me.PictureBox1.Image = Nothing
                Me.画像_.Enabled = False
                Me.RichTextBox1.Text = Nothing '編集内容の初期化
                Me.納期変更UToolStripMenuItem.Enabled = False
                Me.納期変更UToolStripMenuItem1.Enabled = False
                Me.納期削除DToolStripMenuItem.Enabled = False
                Me.納期削除DToolStripMenuItem1.Enabled = False
                ' Printing the list is possible only when at least one row was loaded.
                If ListView1.Items.Count <> 0 Then
                    納期印刷PToolStripMenuItem.Enabled = True
                Else
                    納期印刷PToolStripMenuItem.Enabled = False
                End If

                ' The menu states are set again from the flags after the loop, which also disables
                ' them when the new result has no overdue or due-soon rows.
                If intOverdue = 1 Then
                    Me.納期印刷納期切れRToolStripMenuItem.Enabled = True
                Else
                    Me.納期印刷納期切れRToolStripMenuItem.Enabled = False
                End If
                If intDueSoon = 1 Then
                    Me.納期印刷2日前YToolStripMenuItem.Enabled = True
                Else
                    Me.納期印刷2日前YToolStripMenuItem.Enabled = False
                End If

                ' The combined overdue-and-due-soon print item needs both kinds of rows in the
                ' result.
                If intOverdue = 1 And intDueSoon = 1 Then
                    Me.納期印刷納期切れ2日前ToolStripMenuItem.Enabled = True
                Else
                    Me.納期印刷納期切れ2日前ToolStripMenuItem.Enabled = False
                End If
                Me.在庫.Enabled = False

            End If

            ' ToolStripComboBox3 is refilled with "0至急" followed by every year from 2010 up to the
            ' current year; for example, when the current year is Y the loop stops once i reaches
            ' Y + 1, so Y is the last item.
            If ToolStripComboBox2.Text = "完納" Or ToolStripComboBox2.Text = "全て" Then
                ToolStripComboBox3.Items.Clear()
                ToolStripComboBox3.Items.Add("0至急")
                Dim i As Integer
                i = 2010
                Do Until i = (Date.Now.Year + 1)
                    ToolStripComboBox3.Items.Add(i)
                    i = i + 1
                Loop
                ToolStripComboBox3.Enabled = True
                ' intPage2BCheck is 0 while index 0 is selected and 1 while the last (current)
                ' year is selected, so each of the two selection changes sees a different flag
                ' value.
                intPage2BCheck = 0
                ToolStripComboBox3.SelectedIndex = 0
                intPage2BCheck = 1
                ToolStripComboBox3.SelectedIndex = ToolStripComboBox3.Items.Count - 1
            ElseIf ToolStripComboBox2.Text = "未納" Then
                ' "未納" needs no year filter, so the year combo is emptied and disabled.
                ToolStripComboBox3.Items.Clear()
                ToolStripComboBox3.Enabled = False
            End If

        Catch ex As Exception
            '例外が発生しました

            '既に存在するファイルが必要な場合
            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                '存在するファイルにテキストを追記する
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                ' The "[納期管理10]" tag follows the timestamp so the log entry can be told apart from
                ' other logged places.
                TextFile.WriteLine(System.DateTime.Now.ToString() + "[納期管理10]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                ' ファイルを生成する
                TextFile = File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                '既存のファイルにテキストを追記する
                TextFile.WriteLine(System.DateTime.Now.ToString() + "[納期管理10]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            ' The message box appears only after the log entry has been written and the file
            ' closed.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        Finally
            ' The connection is disposed on every path, including after a caught exception.
            database1Connection.Dispose()
        End Try
        ' The cursor goes back to the arrow whether the Try block finished or an exception was
        ' caught.
        Cursor.Current = Cursors.Arrow
    End Sub
End Class
