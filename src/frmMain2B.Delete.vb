' Deletes the delivery rows selected in ListView1 after a Yes/No prompt, then rebuilds the list
' from the database in the form's current mode and filters. Delete runs three phases on one
' connection object, reopening it for each: it removes each selected row's image file and
' DeriveryData record, reloads DeriveryData with per-row PartsData and ImageData lookups, then
' resets the EDitData row. While reloading, it colours rows by due date and enables the print menu
' items from what it found. The nested ListViewItemComparer orders ListView1 by one subitem, with
' its direction taken from a combo box's text. Any failure is appended to logu.txt and shown in a
' message box.
Imports System.Data.SqlServerCe
Imports System.IO

Partial Public Class frmMain2B
    Inherits System.Windows.Forms.Form

    '削除ルーチン
    Private Sub Delete()
        Cursor.Current = Cursors.WaitCursor
        ' Declared outside the Try so the Finally block can dispose it whichever phase throws.
        Dim SearchCn As SqlCeConnection
        Try
            Dim SearchCmd As SqlCeCommand
            Dim SearchRec As SqlCeDataReader
            Dim SearchRec3 As SqlCeDataReader
            Dim SearchRec2 As SqlCeDataReader
            Dim intDueSoon As Integer
            Dim intOverdue As Integer
            Dim intY As Integer
            Dim intPartsCount As Integer
            Dim msgResult As MsgBoxResult
            Dim LI As System.Windows.Forms.ListViewItem

            Dim dtToday As DateTime
            Dim dtTomorrow As DateTime

            Dim intRCheck As Integer

            ' One selected row is named in the prompt by its subitem 2 text; several rows are
            ' given as a count. Answering No calls ReleaseEditLock, restores the cursor and
            ' returns before any database work.
            If ListView1.SelectedItems.Count = 1 Then
                msgResult = MsgBox(ListView1.SelectedItems(0).SubItems(2).Text & "を削除してもよろしいですか？", MsgBoxStyle.YesNo, "メッセージ")
            Else
                msgResult = MsgBox("これらの" & ListView1.SelectedItems.Count & "個のレコードを削除してもよろしいですか？", MsgBoxStyle.YesNo, "メッセージ")
            End If
            If msgResult = MsgBoxResult.Yes Then

            ElseIf msgResult = MsgBoxResult.No Then
                ReleaseEditLock()
                Cursor.Current = Cursors.Arrow
                Exit Sub
            End If

            SearchCn = New SqlCeConnection

            ' GetFullPath resolves the relative name against the process's current directory, so
            ' the database and logu.txt are looked up there.
            Dim strPath As String = Path.GetFullPath("./Database1.sdf")

            SearchCn.ConnectionString = "Data Source=" & strPath & ";"

            SearchCn.Open()
            intY = 1

            ' Each selected item carries its own keys. Subitem 15 holds the image file name,
            ' filled from DeriveryData column 13 by the reload below. Subitem 13 holds the integer
            ' XAutono, filled from column 6. An empty subitem 15 skips the file step, and a failed
            ' file delete is swallowed so that the record is still removed.
            For intY = 1 To ListView1.SelectedItems.Count
                If ListView1.SelectedItems(intY - 1).SubItems(15).Text <> Nothing Then
                    Try
                        System.IO.File.Delete(strDirectory & "\image2" & ListView1.SelectedItems(intY - 1).SubItems(15).Text)
                    Catch ex As Exception

                    End Try
                End If

                SearchCmd = New SqlCeCommand("DELETE FROM DeriveryData  WHERE XAutono=@XAutono", SearchCn)
                ' CInt throws on non-numeric text, which jumps to the outer Catch with the earlier
                ' selected rows already deleted.
                SearchCmd.Parameters.AddWithValue("@XAutono", CInt(ListView1.SelectedItems(intY - 1).SubItems(13).Text))
                SearchRec = SearchCmd.ExecuteReader
            Next intY
            SearchCn.Close()

            '作り直す
            ListView1.ListViewItemSorter = New ListViewItemComparer(4, ToolStripComboBox1.Text)

            ' The sorter just set orders by subitem 4, the due date. It is ascending only when
            ' ToolStripComboBox1 reads 昇順. Both lists are emptied so the reload starts from
            ' nothing.
            ListView1.Items.Clear()
            '製品リストクリア
            ListView2.Items.Clear()

            SearchCn.ConnectionString = "Data Source=" & strPath & ";"
            SearchCn.Open()

            ' Mode 1 limits the query to the company shown in X_frmMain's selected item; mode 2
            ' takes every company. In both modes, 未納 or 完納 in ToolStripComboBox2 also filters on
            ' XState, while any other text, such as 全て, loads every state.
            If intfrmMain2BCheck = 1 Then '履歴管理から
                If ToolStripComboBox2.Text = "未納" Or ToolStripComboBox2.Text = "完納" Then
                    SearchCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XState=@XState ORDER BY XDerivery,XCompany", SearchCn)
                    SearchCmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                    SearchCmd.Parameters.AddWithValue("@XState", ToolStripComboBox2.Text)
                Else
                    SearchCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany ORDER BY XDerivery,XCompany", SearchCn)
                    SearchCmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                End If
            ElseIf intfrmMain2BCheck = 2 Then
                If ToolStripComboBox2.Text = "未納" Or ToolStripComboBox2.Text = "完納" Then
                    SearchCmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XState=@XState ORDER BY XDerivery,XCompany", SearchCn)
                    SearchCmd.Parameters.AddWithValue("@XState", ToolStripComboBox2.Text)
                Else
                    SearchCmd = New SqlCeCommand("SELECT * FROM DeriveryData ORDER BY XDerivery,XCompany", SearchCn)
                End If
            End If

            SearchRec = SearchCmd.ExecuteReader


            intDueSoon = 0
            ' intOverdue records that some row is overdue (red) and intDueSoon that some row is
            ' due soon (yellow); both are read when the menus are enabled below.
            intOverdue = 0
            intPartsCount = 0
            Dim intImageFlag As Integer
            Dim intDoneStock As Integer
            Dim intAnyDoneStock As Integer
            Dim intUndoneStock As Integer
            Dim intAnyUndoneStock As Integer

            ' A row is kept when column 3, a yyyyMMdd string, equals ToolStripComboBox3's text or
            ' its first four characters do. For example, combo text equal to a year keeps every
            ' row due in that year. Substring throws on values shorter than four characters, and
            ' such a row simply fails this test. In 未納 mode, a row whose state column 11 is 未納 is
            ' kept whatever its date.
            Do While SearchRec.Read

                '検索条件の機械名を含まないレコードは除く
                intRCheck = 0

                If SearchRec.IsDBNull(3) = True Then
                ElseIf SearchRec.GetString(3) = ToolStripComboBox3.Text Then
                    intRCheck = 1
                Else
                    Try
                        If SearchRec.GetString(3).Substring(0, 4) = ToolStripComboBox3.Text Then
                            intRCheck = 1
                        End If
                    Catch ex As Exception

                    End Try
                End If

                If ToolStripComboBox2.Text = "未納" Then
                    If SearchRec.GetString(11) = "未納" Then
                        intRCheck = 1
                    End If
                End If


                If intRCheck = 1 Then
                    '納期切れ2日前
                    LI = New System.Windows.Forms.ListViewItem

                    If SearchRec.IsDBNull(11) Then
                        LI.Text = ""
                    Else
                        LI.Text = SearchRec.GetString(11)
                    End If

                    ' The item text is the state (column 11), and subitems 1 to 4 are columns 0 to
                    ' 3. Column 0 is read without a null check.
                    LI.SubItems.Add(SearchRec.GetString(0))
                    If SearchRec.IsDBNull(1) = True Then
                        LI.SubItems.Add("")
                    Else
                        LI.SubItems.Add(SearchRec.GetString(1))
                    End If
                    If SearchRec.IsDBNull(2) = True Then
                        LI.SubItems.Add("")
                    Else
                        LI.SubItems.Add(SearchRec.GetString(2))
                    End If
                    If SearchRec.IsDBNull(3) = True Then
                        LI.SubItems.Add("")
                    Else
                        LI.SubItems.Add(SearchRec.GetString(3))

                        ' Column 3 is compared with today's and tomorrow's dates, built as
                        ' yyyyMMdd with month and day padded to two digits. Because the strings
                        ' are of fixed width, their text order matches date order. A match with
                        ' either date gives yellow. Otherwise, a value at or before today gives
                        ' red, and since today is caught by the yellow test first, red means
                        ' strictly earlier. Rows in state 完納 stay uncoloured. For example, a row
                        ' due yesterday is red and one due in two days is not coloured.
                        dtToday = Date.Now
                        dtTomorrow = Date.Now.AddDays(1)

                        If (SearchRec.GetString(3) = dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c)) Or (SearchRec.GetString(3) = dtTomorrow.Year & dtTomorrow.Month.ToString.PadLeft(2, "0"c) & dtTomorrow.Day.ToString.PadLeft(2, "0"c)) Then
                            If SearchRec.IsDBNull(11) = True OrElse SearchRec.GetString(11) <> "完納" Then
                                LI.BackColor = Color.Yellow
                                納期印刷2日前YToolStripMenuItem.Enabled = True
                                intDueSoon = 1
                            End If
                        ElseIf SearchRec.GetString(3) <= dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Then
                            If SearchRec.IsDBNull(11) = True OrElse SearchRec.GetString(11) <> "完納" Then
                                LI.BackColor = Color.Red
                                納期印刷納期切れRToolStripMenuItem.Enabled = True
                                intOverdue = 1
                            End If
                        End If
                    End If

                    ' Subitems 5 and 6 depend on ToolStripComboBox2. 未納 gives columns 4 and 9. 完納
                    ' gives columns 12 and 4. 全て gives column 12, then column 4 alone or
                    ' "column4/column9" when column 9 is present. Any other text adds neither
                    ' subitem, so every later index moves down by two. The delete keys read at
                    ' subitems 13 and 15 rely on one of these three values.
                    If ToolStripComboBox2.Text = "未納" Then
                        If SearchRec.IsDBNull(4) = True Then
                            LI.SubItems.Add("")
                        Else
                            LI.SubItems.Add(SearchRec.GetString(4))
                        End If
                        If SearchRec.IsDBNull(9) Then
                            LI.SubItems.Add("")
                        Else
                            LI.SubItems.Add(SearchRec.GetString(9))
                        End If
                    ElseIf ToolStripComboBox2.Text = "完納" Then
                        If SearchRec.IsDBNull(12) = True Then
                            LI.SubItems.Add("")
                        Else
                            LI.SubItems.Add(SearchRec.GetString(12))
                        End If
                        If SearchRec.IsDBNull(4) = True Then
                            LI.SubItems.Add("")
                        Else
                            LI.SubItems.Add(SearchRec.GetString(4))
                        End If
                    ElseIf ToolStripComboBox2.Text = "全て" Then
                        If SearchRec.IsDBNull(12) = True Then
                            LI.SubItems.Add("")
                        Else
                            LI.SubItems.Add(SearchRec.GetString(12))
                        End If
                        If SearchRec.IsDBNull(4) = True Then
                            LI.SubItems.Add("")
                        Else
                            If SearchRec.IsDBNull(9) = True Then
                                LI.SubItems.Add(SearchRec.GetString(4))
                            Else
                                LI.SubItems.Add(SearchRec.GetString(4) & "/" & SearchRec.GetString(9))
                            End If
                        End If
                    End If

                    ' Subitems 7 and 8 are columns 10 and 7.
                    If SearchRec.IsDBNull(10) = True Then
                        LI.SubItems.Add("")
                    Else
                        LI.SubItems.Add(SearchRec.GetString(10))
                    End If

                    If SearchRec.IsDBNull(7) = True Then
                        LI.SubItems.Add("")
                    Else
                        LI.SubItems.Add(SearchRec.GetString(7))
                    End If

                    ' The PartsData key depends on the first full-width digit of a code. In mode 1
                    ' the code is X_frmMain's selected subitem 2; in mode 2 it is this row's
                    ' column 8. ３ matches on company and drawing number (column 2), ２ on company
                    ' and part name (column 1), and １ on all three. A null part name or drawing
                    ' number is sent as an empty string.
                    If intfrmMain2BCheck = 1 Then '履歴管理から

                        If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then '図面番号再表示
                            SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", SearchCn)
                            SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                            SearchCmd.Parameters.AddWithValue("@XDrawno", If(SearchRec.IsDBNull(2), "", SearchRec.GetString(2)))
                        ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then '部品名再表示
                            SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", SearchCn)
                            SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                            SearchCmd.Parameters.AddWithValue("@XParts", If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1)))
                        ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then '会社別再表示
                            SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", SearchCn)
                            SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                            SearchCmd.Parameters.AddWithValue("@XParts", If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1)))
                            SearchCmd.Parameters.AddWithValue("@XDrawno", If(SearchRec.IsDBNull(2), "", SearchRec.GetString(2)))
                        End If

                    ElseIf intfrmMain2BCheck = 2 Then '検索
                        If SearchRec.GetString(8).Substring(0, 1) = "３" Then '図面番号再表示
                            SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", SearchCn)
                            SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                            SearchCmd.Parameters.AddWithValue("@XDrawno", If(SearchRec.IsDBNull(2), "", SearchRec.GetString(2)))
                        ElseIf SearchRec.GetString(8).Substring(0, 1) = "２" Then '部品名再表示
                            SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", SearchCn)
                            SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                            SearchCmd.Parameters.AddWithValue("@XParts", If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1)))
                        ElseIf SearchRec.GetString(8).Substring(0, 1) = "１" Then '会社別再表示
                            SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", SearchCn)
                            SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                            SearchCmd.Parameters.AddWithValue("@XParts", If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1)))
                            SearchCmd.Parameters.AddWithValue("@XDrawno", If(SearchRec.IsDBNull(2), "", SearchRec.GetString(2)))
                        End If

                    End If

                    SearchRec3 = SearchCmd.ExecuteReader

                    intPartsCount = 0
                    intDoneStock = 0
                    intUndoneStock = 0
                    intAnyDoneStock = 0
                    intAnyUndoneStock = 0

                    ' intPartsCount counts the matching parts rows. intDoneStock and intUndoneStock keep the last row's
                    ' values, while intAnyDoneStock and intAnyUndoneStock record whether any row had a non-zero
                    ' value. A non-numeric value makes CInt throw.
                    Do While SearchRec3.Read                                            '2009.07.06 完納の時に二重行 追加
                        If SearchRec3.IsDBNull(3) = True Then
                        Else
                            intDoneStock = CInt(SearchRec3.GetString(3))
                            If intDoneStock <> 0 And intAnyDoneStock = 0 Then : intAnyDoneStock = 1 : End If
                        End If
                        If SearchRec3.IsDBNull(4) = True Then
                        Else
                            intUndoneStock = CInt(SearchRec3.GetString(4))
                            If intUndoneStock <> 0 And intAnyUndoneStock = 0 Then : intAnyUndoneStock = 1 : End If
                        End If
                        intPartsCount = intPartsCount + 1
                    Loop
                    SearchRec3.Close()

                    ' No match shows "-" twice, and exactly one match shows its two numbers.
                    ' Several matches show 有 or 無 for whether any row was non-zero. For example,
                    ' done stocks 0 and 5 with undone stocks 0 and 0 show 有 and 無.
                    If intPartsCount = 0 Then '未表示
                        LI.SubItems.Add("-")
                        LI.SubItems.Add("-")
                    ElseIf intPartsCount = 1 Then '単行表示
                        LI.SubItems.Add(CStr(intDoneStock))
                        LI.SubItems.Add(CStr(intUndoneStock))
                    ElseIf intPartsCount <> 1 Then '複数行表示
                        If intAnyDoneStock = 1 Then
                            LI.SubItems.Add("有")
                        Else
                            LI.SubItems.Add("無")
                        End If
                        If intAnyUndoneStock = 1 Then
                            LI.SubItems.Add("有")
                        Else
                            LI.SubItems.Add("無")
                        End If
                    End If

                    '画像チェック
                    If SearchRec.IsDBNull(5) = True Then
                        LI.SubItems.Add("")
                    Else
                        LI.SubItems.Add(SearchRec.GetString(5))
                    End If

                    ' Subitem 11, just added, is column 5. Subitem 12 is column 8, the code used
                    ' above to choose the PartsData key. Subitem 13 is column 6 as integer text,
                    ' the key that the delete loop and the comparer parse. Subitem 14 is ● when
                    ' column 5 is non-empty. Subitem 15 is column 13, the file name removed on
                    ' delete.
                    LI.SubItems.Add(SearchRec.GetString(8))

                    LI.SubItems.Add(SearchRec.GetInt32(6).ToString)

                    If SearchRec.IsDBNull(5) = True Then
                        LI.SubItems.Add("")
                    Else
                        If SearchRec.GetString(5) <> Nothing Then
                            LI.SubItems.Add("●")
                        Else
                            LI.SubItems.Add("")
                        End If
                    End If


                    If SearchRec.IsDBNull(13) = True Then
                        LI.SubItems.Add("")
                    Else
                        LI.SubItems.Add(SearchRec.GetString(13))
                    End If

                    ' The image subitem is filled only when exactly one parts row matched. The
                    ' same PartsData query is built and run again. For each parts row, ImageData
                    ' rows with the same company and an XName equal to parts column 5 each add
                    ' their column 3 text. No image rows, or a parts count other than one, adds a
                    ' single empty subitem.
                    If intPartsCount = 1 Then

                        If intfrmMain2BCheck = 1 Then '履歴管理から
                            If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then '図面番号再表示
                                SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", SearchCn)
                                SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                                SearchCmd.Parameters.AddWithValue("@XDrawno", If(SearchRec.IsDBNull(2), "", SearchRec.GetString(2)))
                            ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then '部品名再表示
                                SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", SearchCn)
                                SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                                SearchCmd.Parameters.AddWithValue("@XParts", If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1)))
                            ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then '会社別再表示
                                SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", SearchCn)
                                SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                                SearchCmd.Parameters.AddWithValue("@XParts", If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1)))
                                SearchCmd.Parameters.AddWithValue("@XDrawno", If(SearchRec.IsDBNull(2), "", SearchRec.GetString(2)))
                            End If
                        ElseIf intfrmMain2BCheck = 2 Then '検索
                            If SearchRec.GetString(8).Substring(0, 1) = "３" Then '図面番号再表示
                                SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", SearchCn)
                                SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                                SearchCmd.Parameters.AddWithValue("@XDrawno", If(SearchRec.IsDBNull(2), "", SearchRec.GetString(2)))
                            ElseIf SearchRec.GetString(8).Substring(0, 1) = "２" Then '部品名再表示
                                SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", SearchCn)
                                SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                                SearchCmd.Parameters.AddWithValue("@XParts", If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1)))
                            ElseIf SearchRec.GetString(8).Substring(0, 1) = "１" Then '会社別再表示
                                SearchCmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", SearchCn)
                                SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                                SearchCmd.Parameters.AddWithValue("@XParts", If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1)))
                                SearchCmd.Parameters.AddWithValue("@XDrawno", If(SearchRec.IsDBNull(2), "", SearchRec.GetString(2)))
                            End If
                        End If


                        SearchRec3 = SearchCmd.ExecuteReader
                        intImageFlag = 0
                        Do While SearchRec3.Read
                            ' This reader is opened while SearchRec and SearchRec3 are still open
                            ' on the same connection.
                            SearchCmd = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", SearchCn)
                            SearchCmd.Parameters.AddWithValue("@XCompany", SearchRec.GetString(0))
                            SearchCmd.Parameters.AddWithValue("@XName", SearchRec3.GetString(5))
                            SearchRec2 = SearchCmd.ExecuteReader

                            Do While SearchRec2.Read
                                If SearchRec2.IsDBNull(3) = True Then
                                    LI.SubItems.Add("")
                                Else
                                    LI.SubItems.Add(SearchRec2.GetString(3))
                                End If

                                intImageFlag = 1

                            Loop
                            SearchRec2.Close()
                        Loop
                        SearchRec3.Close()
                        If intImageFlag = 0 Then
                            LI.SubItems.Add("")
                        End If
                    Else
                        LI.SubItems.Add("")
                    End If

                    ' The tooltip repeats column 1, or is empty when that column is null.
                    LI.ToolTipText = If(SearchRec.IsDBNull(1), "", SearchRec.GetString(1))
                    ListView1.Items.Add(LI)
                End If
            Loop


            SearchCn.Close()

            ' After the reload nothing is selected, so the picture, text box and the menu items
            ' that act on a selection are cleared or disabled. Printing stays enabled only when at
            ' least one row loaded.
            PictureBox1.ImageLocation = Nothing
            PictureBox1.Image = Nothing
            画像_.Enabled = False
            RichTextBox1.Text = Nothing

            納期変更UToolStripMenuItem.Enabled = False
            納期変更UToolStripMenuItem1.Enabled = False
            納期削除DToolStripMenuItem.Enabled = False
            納期削除DToolStripMenuItem1.Enabled = False
            If ListView1.Items.Count <> 0 Then
                納期印刷PToolStripMenuItem.Enabled = True
            Else
                納期印刷PToolStripMenuItem.Enabled = False
            End If

            ' These items follow the flags gathered in the loop, and the combined item needs both.
            ' For example, one red row and no yellow row enables the overdue item only.
            If intOverdue = 1 Then
                納期印刷納期切れRToolStripMenuItem.Enabled = True
            Else
                納期印刷納期切れRToolStripMenuItem.Enabled = False
            End If

            If intDueSoon = 1 Then
                納期印刷2日前YToolStripMenuItem.Enabled = True
            Else
                納期印刷2日前YToolStripMenuItem.Enabled = False
            End If

            If intOverdue = 1 And intDueSoon = 1 Then
                納期印刷納期切れ2日前ToolStripMenuItem.Enabled = True
            Else
                納期印刷納期切れ2日前ToolStripMenuItem.Enabled = False
            End If

            在庫.Enabled = False

            'チェックを解除する---------------------------------------------2010.06.30追加-------------
            SearchCn.ConnectionString = "Data Source=" & strPath & ";"
            SearchCn.Open()
            ' This resets the single EDitData row with XNo '1', setting XEditCheck to '0' and
            ' clearing XPcName. It runs only after a successful reload; the No answer calls
            ' ReleaseEditLock instead.
            SearchCmd = New SqlCeCommand("UPDATE EDitData SET XEditCheck='0',XPcName='' WHERE XNo='1'", SearchCn)
            SearchCmd.ExecuteNonQuery()
            SearchCn.Close()
            SearchCn.Dispose()
            '---------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' A failure in any phase lands here. Rows deleted before it stay deleted. The log file
            ' is created when missing, then the time, the tag [納期管理12] and the message are
            ' appended.
            If File.Exists(Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[納期管理12]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[納期管理12]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If

            ' The same message is then shown to the user.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        Finally
            ' On success the connection was already disposed above; this line covers the failure
            ' paths.
            If SearchCn IsNot Nothing Then SearchCn.Dispose()
        End Try
        ' Reached after both success and a handled error, so the wait cursor never stays on.
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Compares two ListViewItems by the text of one subitem index fixed at construction, as the
    ''' IComparer that ListView1 uses for sorting.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Private _column As Integer
        Private _order As SortOrder

        ''' <summary>
        ''' Only the exact text 昇順 gives ascending order; any other text, including an empty combo
        ''' box, gives descending.
        ''' </summary>
        Public Sub New(ByVal col As Integer, ByVal strChecked As String)
            _column = col
            'ソート順 規定値は昇順（YES）
            If strChecked = "昇順" Then
                _order = SortOrder.Ascending
            Else
                _order = SortOrder.Descending
            End If
        End Sub

        ''' <summary>
        ''' Column 13 holds the integer key, so it is parsed and compared by subtraction; the other
        ''' listed columns use String.Compare on their text. For example, "12" against "3" gives 9,
        ''' which places 12 after 3, whereas a text comparison would put "12" first. Integer.Parse
        ''' throws on non-numeric text. An unlisted index leaves the result at 0.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim ret As Integer = 0
            Dim itemX As ListViewItem = CType(x, ListViewItem)
            Dim itemY As ListViewItem = CType(y, ListViewItem)

            '並べ替え
            If _column = 9999 Then
                ret = DateTime.Compare(DateTime.Parse(itemX.SubItems(_column).Text), DateTime.Parse(itemY.SubItems(_column).Text))
            ElseIf _column = 0 Or _column = 1 Or _column = 2 Or _column = 3 Or _column = 4 Or _column = 5 Or _column = 6 Or _column = 7 Or _column = 8 Or _column = 9 Or _column = 10 Or _column = 11 Or _column = 12 Or _column = 14 Or _column = 15 Or _column = 16 Then
                ret = String.Compare(itemX.SubItems(_column).Text, itemY.SubItems(_column).Text)
            ElseIf _column = 13 Then
                ret = Integer.Parse(itemX.SubItems(_column).Text) - Integer.Parse(itemY.SubItems(_column).Text)
            End If

            ' Descending order negates the result.
            If _order = SortOrder.Descending Then
                ret = -ret
            ElseIf _order = SortOrder.None Then
                ret = 0
            End If
            Return ret
        End Function

    End Class

End Class
