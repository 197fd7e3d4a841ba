' Implements the delivery-search screen of frmMain2B: a search fills ListView1 from the
' DeriveryData table, with each row's stock taken from PartsData and image paths from ImageData,
' all on one connection. The scope comes from intfrmMain2BCheck (1 uses the company selected in
' X_frmMain.ListView1, 2 uses every company), and the state filter comes from ToolStripComboBox2.
' Row colours set during the search, and later by key presses in ListView1_KeyPress, decide which
' print menus are enabled. The image handlers and 在庫_Click act on the row the search built, so
' their subitem positions depend on the column order laid out in 検索_Click.
Imports System.Data.SqlServerCe
Imports System.IO

Partial Public Class frmMain2B
    Inherits System.Windows.Forms.Form

    '--検索ボタンを押したらリストビュー１に表示
    Private Sub 検索_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索.Click
        ' The wait cursor is set back after the Try block ends, so it is restored whether the
        ' search succeeds or fails into the Catch.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim cn As New SqlCeConnection
        Try
            ' The comparer is set before any rows are added, so each new item is inserted already
            ' sorted on column 4, the due-date subitem (column 0 is 区分, then company, part name,
            ' drawing number, due date).
            ListView1.ListViewItemSorter = New ListViewItemComparer(4, ToolStripComboBox1.Text)
            ListView1.Items.Clear()
            ListView2.Items.Clear()
            Dim sqlcmd As SqlCeCommand
            Dim da, da1, da2 As SqlCeDataReader
            Dim intPartsCount, intImageFound, N9 As Integer
            Dim w() As String
            Dim stemp As String
            Dim li As ListViewItem
            Dim dtToday As Date
            Dim dtTomorrow As Date
            Dim n As Integer
            Dim intDoneStock, intUndoneStock As Integer
            Dim strCD As String
            Dim intOverdue, intDueSoon, intAnyDoneStock, intAnyUndoneStock As Integer


            ' The database path is resolved against the current working directory, not the
            ' executable's folder.
            cn.ConnectionString = "Data Source=" & System.IO.Path.GetFullPath("./Database1.sdf") & ";"
            cn.Open()

            'フォーカスがあたっている部品のデータを検索('左リストビューの検索文字抽出)
            ' intfrmMain2BCheck　'１なら品名、図番、'２なら品名、'3なら図番
            '部品左ビューの「XParts,Xdraing」よりフォーカスの入っている車種は？
            '部品左ビューの「XParts,Xdraing」よりフォーカスの入っている部品は？
            '部品左ビューの「XParts,Xdraing」よりフォーカスの入っているデータは？
            If intfrmMain2BCheck = 1 Then
                ' Only 未納 and 完納 add an XState filter; any other text in ToolStripComboBox2, such
                ' as 全て, lists every state.
                If ToolStripComboBox2.Text = "未納" Or ToolStripComboBox2.Text = "完納" Then
                    sqlcmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XState=@XState ORDER BY XDerivery,XCompany", cn)
                    ' Needs an item selected in X_frmMain.ListView1, or Item(0) throws and the
                    ' search ends in the Catch.
                    sqlcmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems.Item(0).Text)
                    sqlcmd.Parameters.AddWithValue("@XState", ToolStripComboBox2.Text)
                Else
                    sqlcmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany ORDER BY XDerivery,XCompany", cn)
                    sqlcmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems.Item(0).Text)
                End If
            ElseIf intfrmMain2BCheck = 2 Then
                If ToolStripComboBox2.Text = "未納" Or ToolStripComboBox2.Text = "完納" Then
                    sqlcmd = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XState=@XState ORDER BY XDerivery,XCompany", cn)
                    sqlcmd.Parameters.AddWithValue("@XState", ToolStripComboBox2.Text)
                Else
                    sqlcmd = New SqlCeCommand("SELECT * FROM DeriveryData ORDER BY XDerivery,XCompany", cn)
                End If
            End If

            ' da stays open for the whole loop, and the nested readers da1 and da2 run on the same
            ' connection for each matching row.
            da = sqlcmd.ExecuteReader()
            ' intOverdue and intDueSoon record whether any overdue or soon-due row was found. The print menus
            ' are enabled from them after the loop.
            intOverdue = 0
            intDueSoon = 0
            intPartsCount = 0
            ' strCD starts as Nothing, so if ComboBox1 holds none of the three field names, no row
            ' ever matches and the list stays empty.
            strCD = Nothing
            While da.Read
                ' The text in ComboBox1 picks the column to search: 0 for company, 1 for part
                ' name, 2 for drawing number. Values are lowercased so the match ignores case.
                If ComboBox1.Text = "会社名" Then
                    strCD = da.GetString(0).ToLower   '検索をしやすいように、すべて、小文字に置き換え
                ElseIf ComboBox1.Text = "品名" Then
                    If da.IsDBNull(1) Then
                        strCD = Nothing
                    Else
                        strCD = da.GetString(1).ToLower  '検索をしやすいように、すべて、小文字に置き換え
                    End If
                ElseIf ComboBox1.Text = "図番" Then
                    If da.IsDBNull(2) Then
                        strCD = Nothing
                    Else
                        strCD = da.GetString(2).ToLower  '検索をしやすいように、すべて、小文字に置き換え
                    End If
                End If
                ' Split() with no arguments breaks on whitespace, and a double space yields an
                ' empty token. For example "abc  def" gives "abc", "", "def". An empty token
                ' equals Nothing in VB, so it fails every token test below.
                w = TextBox1.Text.Split()  '半角スペース区切りで文字列を分解してString配列に格納する
                For Each stemp In w   '// 分割した文字列を順に処理
                    ' And binds tighter than Or, so a row matches when its key contains the token
                    ' lowercased, or converted to katakana, or converted to hiragana, or when the
                    ' whole search box is blank. An empty key compares equal to Nothing, so rows
                    ' with a blank search column are never listed. Each token is tested on its
                    ' own, so one matching token is enough.
                    If (strCD <> Nothing) AndAlso ((strCD.Contains(stemp.Trim.ToLower) = True) And (stemp <> Nothing) Or (strCD.Contains(StrConv(stemp.Trim, VbStrConv.Katakana)) = True) And (stemp <> Nothing) Or (strCD.Contains(StrConv(stemp.Trim, VbStrConv.Hiragana)) = True) And (stemp <> Nothing) Or (TextBox1.Text.Trim = Nothing)) Then    '検索したい条件が含まれているか？   ContainsMethod 文字列が含まれているかチェックする
                        N9 = 0
                        ' N and n are the same variable, because VB names ignore case.
                        N = 0
                        ' Looks for a row already listed with the same key: column 6 of
                        ' DeriveryData against subitem 13 (NO). This stops a row from being added
                        ' twice when more than one token matches.
                        While N9 <> ListView1.Items.Count  '同じデータがないか検索
                            '--納期検索ListViewのデータと比較して同じものあるかチェック
                            If da.GetInt32(6).ToString = ListView1.Items.Item(N9).SubItems.Item(13).Text Then 'NOデータが同じなら
                                N = 0
                                Exit While
                            Else
                                ' N ends at 2 only when every listed item differs. On an empty
                                ' list the loop never runs and N stays 0, which is why the Count =
                                ' 0 test below is also needed.
                                N = 2
                            End If
                            N9 = N9 + 1
                        End While

                        If (N = 2) Or (ListView1.Items.Count = 0) Then
                            li = New ListViewItem   '新規アイテムを作成
                            If da.IsDBNull(11) Then
                                li.Text = ""    '区分
                            Else
                                li.Text = da.GetString(11)    '区分
                            End If

                            li.SubItems.Add(da.GetString(0))    '会社名
                            If da.IsDBNull(1) Then
                                li.SubItems.Add("")    '品名
                            Else
                                li.SubItems.Add(da.GetString(1))    '品名
                            End If

                            If da.IsDBNull(2) Then
                                li.SubItems.Add("")    '図番
                            Else
                                li.SubItems.Add(da.GetString(2))    '図番
                            End If

                            If da.IsDBNull(3) Then
                                li.SubItems.Add("")    '納期日
                            Else
                                li.SubItems.Add(da.GetString(3))    '納期日
                                dtToday = Date.Now
                                dtTomorrow = Date.Now.AddDays(1)
                                ' The stored due date is compared as text with today and tomorrow
                                ' built as year plus two-digit month and day (month 3 becomes
                                ' "03"). A row due on either day that is not 完納 is painted yellow,
                                ' and a null state counts as not delivered.
                                If (da.GetString(3) = dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0") & dtToday.Day.ToString.PadLeft(2, "0")) Or (da.GetString(3) = dtTomorrow.Year & dtTomorrow.Month.ToString.PadLeft(2, "0") & dtTomorrow.Day.ToString.PadLeft(2, "0")) Then   '納期当日？
                                    If da.IsDBNull(11) OrElse da.GetString(11) <> "完納" Then
                                        li.BackColor = System.Drawing.Color.Yellow
                                        納期印刷2日前YToolStripMenuItem.Enabled = True
                                        intDueSoon = 1   '納期当日のデータ
                                    End If
                                Else
                                    ' The <= comparison is a string comparison, which orders dates
                                    ' correctly only because both sides are fixed-width digit
                                    ' strings. Rows due today are already handled as yellow above,
                                    ' so red means strictly past due and not 完納.
                                    If (da.GetString(3) <= dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0") & dtToday.Day.ToString.PadLeft(2, "0")) AndAlso (da.IsDBNull(11) OrElse da.GetString(11) <> "完納") Then  '納期切れかどうか
                                        li.BackColor = System.Drawing.Color.Red
                                        納期印刷納期切れRToolStripMenuItem.Enabled = True
                                        intOverdue = 1   '納期切れのデータ
                                    End If
                                End If
                            End If


                            ' The two quantity columns depend on the state filter. 未納 shows
                            ' delivered and undelivered. 完納 shows produced and delivered. 全て shows
                            ' produced, then delivered joined to undelivered, for example "30/10".
                            If ToolStripComboBox2.Text = "未納" Then
                                If da.IsDBNull(4) Then
                                    li.SubItems.Add("")    '納入数
                                Else
                                    li.SubItems.Add(da.GetString(4))    '納入数
                                End If

                                If da.IsDBNull(9) Then
                                    li.SubItems.Add("")    '未納数
                                Else
                                    li.SubItems.Add(da.GetString(9))    '未納数
                                End If

                            ElseIf ToolStripComboBox2.Text = "完納" Then
                                If da.IsDBNull(12) Then
                                    li.SubItems.Add("")    '生産数
                                Else
                                    li.SubItems.Add(da.GetString(12))   '生産数
                                End If

                                If da.IsDBNull(4) Then
                                    li.SubItems.Add("")    '納入数
                                Else
                                    li.SubItems.Add(da.GetString(4))    '納入数
                                End If

                            ElseIf ToolStripComboBox2.Text = "全て" Then
                                If da.IsDBNull(12) Then
                                    li.SubItems.Add("")    '生産数
                                Else
                                    li.SubItems.Add(da.GetString(12))   '生産数
                                End If

                                If da.IsDBNull(4) Then
                                    li.SubItems.Add("")    '納入数
                                Else
                                    If da.IsDBNull(9) Then
                                        li.SubItems.Add(da.GetString(4))    '納入数
                                    Else
                                        li.SubItems.Add(da.GetString(4) & "/" & da.GetString(9))    '納入数
                                    End If
                                End If
                            End If

                            If da.IsDBNull(10) Then
                                li.SubItems.Add("")    '受注数
                            Else
                                li.SubItems.Add(da.GetString(10))    '受注数
                            End If

                            If da.IsDBNull(7) Then
                                li.SubItems.Add("")    '引取日
                            Else
                                li.SubItems.Add(da.GetString(7))    '引取日
                            End If

                            '’全ての部品のデータを検索
                            If intfrmMain2BCheck = 1 Then
                                ' The PartsData lookup key is chosen by the first character of the
                                ' part symbol: "３" matches company and drawing number, "２" company
                                ' and part name, "１" all three. In mode 1 the symbol comes from
                                ' the selected item in X_frmMain, and in mode 2 from column 8 of
                                ' the row itself. A null name or drawing number is searched as "".
                                If X_frmMain.ListView1.SelectedItems.Item(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                    sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", cn)
                                    sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                    sqlcmd.Parameters.AddWithValue("@XDrawno", If(da.IsDBNull(2), "", da.GetString(2)))
                                ElseIf X_frmMain.ListView1.SelectedItems.Item(0).SubItems(2).Text.Substring(0, 1) = "２" Then                                 'フォーカスがあたっている部品のデータを取得('左リストビューの検索文字検索'上のコードを下記に入れこみ）
                                    sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", cn)
                                    sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                    sqlcmd.Parameters.AddWithValue("@XParts", If(da.IsDBNull(1), "", da.GetString(1)))
                                ElseIf X_frmMain.ListView1.SelectedItems.Item(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                    sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", cn)
                                    sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                    sqlcmd.Parameters.AddWithValue("@XParts", If(da.IsDBNull(1), "", da.GetString(1)))
                                    sqlcmd.Parameters.AddWithValue("@XDrawno", If(da.IsDBNull(2), "", da.GetString(2)))
                                End If
                            ElseIf intfrmMain2BCheck = 2 Then
                                If da.GetString(8).Substring(0, 1) = "３" Then
                                    sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", cn)
                                    sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                    sqlcmd.Parameters.AddWithValue("@XDrawno", If(da.IsDBNull(2), "", da.GetString(2)))
                                ElseIf da.GetString(8).Substring(0, 1) = "２" Then                                 'フォーカスがあたっている部品のデータを取得('左リストビューの検索文字検索'上のコードを下記に入れこみ）
                                    sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", cn)
                                    sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                    sqlcmd.Parameters.AddWithValue("@XParts", If(da.IsDBNull(1), "", da.GetString(1)))
                                ElseIf da.GetString(8).Substring(0, 1) = "１" Then
                                    sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", cn)
                                    sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                    sqlcmd.Parameters.AddWithValue("@XParts", If(da.IsDBNull(1), "", da.GetString(1)))
                                    sqlcmd.Parameters.AddWithValue("@XDrawno", If(da.IsDBNull(2), "", da.GetString(2)))
                                End If
                            End If
                            ' The counters are reset for each delivery row, so a null stock cell
                            ' leaves its value at 0 rather than carrying one over from the
                            ' previous row.
                            da1 = sqlcmd.ExecuteReader()
                            intPartsCount = 0
                            intDoneStock = 0
                            intUndoneStock = 0
                            intAnyDoneStock = 0
                            intAnyUndoneStock = 0
                            ' intPartsCount counts the parts rows that match. intAnyDoneStock and intAnyUndoneStock record whether any
                            ' row has a nonzero first-layer or second-layer stock. Stock text that
                            ' is not numeric makes CInt throw, which ends the whole search in the
                            ' Catch.
                            While da1.Read()    '分類　'１なら品名、図番、'２なら品名、'3なら図番
                                If da1.IsDBNull(3) Then '1層目『
                                Else
                                    ' intDoneStock and intUndoneStock end up holding the last
                                    ' matching row's values. These are shown only when exactly one
                                    ' parts row exists.
                                    intDoneStock = CInt(da1.GetString(3))
                                    If intDoneStock <> 0 And intAnyDoneStock = 0 Then
                                        intAnyDoneStock = 1
                                    End If

                                End If
                                If da1.IsDBNull(4) Then '2層目『
                                Else
                                    intUndoneStock = CInt(da1.GetString(4))
                                    If intUndoneStock <> 0 And intAnyUndoneStock = 0 Then
                                        intAnyUndoneStock = 1
                                    End If
                                End If

                                intPartsCount = intPartsCount + 1
                            End While
                            da1.Close()
                            '1層目の時′
                            If intPartsCount = 0 Then
                                li.SubItems.Add("-") '在庫数』
                                li.SubItems.Add("-")

                            ElseIf intPartsCount = 1 Then
                                li.SubItems.Add(intDoneStock) '在庫数』
                                li.SubItems.Add(intUndoneStock)

                            Else
                                If intAnyDoneStock = 1 Then
                                    li.SubItems.Add("有") '在庫数』
                                Else
                                    li.SubItems.Add("無") '在庫数』
                                End If
                                If intAnyUndoneStock = 1 Then
                                    li.SubItems.Add("有") '在庫数』
                                Else
                                    li.SubItems.Add("無") '在庫数』
                                End If
                            End If
                            If da.IsDBNull(5) Then
                                li.SubItems.Add("")    '記事』
                            Else
                                li.SubItems.Add(da.GetString(5))    '記事』
                            End If
                            ' Column 8 is read without a null check, so a null part symbol throws
                            ' and ends the search.
                            li.SubItems.Add(da.GetString(8))    '部品記号』
                            ' NO (subitem 13) is the key the duplicate check above reads, so its
                            ' position must not move.
                            li.SubItems.Add(da.GetInt32(6).ToString) 'NO+1『』
                            ' An empty note compares equal to Nothing, so "●" marks only rows with
                            ' non-empty note text.
                            If da.IsDBNull(5) Then
                                li.SubItems.Add("")    '記事』
                            Else
                                If da.GetString(5) <> Nothing Then
                                    li.SubItems.Add("●") '有り無し
                                Else
                                    li.SubItems.Add("") '有り無し
                                End If
                            End If
                            If da.IsDBNull(13) Then
                                li.SubItems.Add("")    '原価』
                            Else
                                li.SubItems.Add(da.GetString(13))    '原価』
                            End If

                            ' Images are looked up only when exactly one parts row matched. The
                            ' same PartsData query is rebuilt here because its earlier reader is
                            ' already closed.
                            If intPartsCount = 1 Then
                                '画像データ読込み『
                                If intfrmMain2BCheck = 1 Then
                                    If X_frmMain.ListView1.SelectedItems.Item(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                        sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", cn)
                                        sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                        sqlcmd.Parameters.AddWithValue("@XDrawno", If(da.IsDBNull(2), "", da.GetString(2)))
                                    ElseIf X_frmMain.ListView1.SelectedItems.Item(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                                        sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", cn)
                                        sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                        sqlcmd.Parameters.AddWithValue("@XParts", If(da.IsDBNull(1), "", da.GetString(1)))
                                    ElseIf X_frmMain.ListView1.SelectedItems.Item(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                        sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", cn)
                                        sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                        sqlcmd.Parameters.AddWithValue("@XParts", If(da.IsDBNull(1), "", da.GetString(1)))
                                        sqlcmd.Parameters.AddWithValue("@XDrawno", If(da.IsDBNull(2), "", da.GetString(2)))
                                    End If
                                ElseIf intfrmMain2BCheck = 2 Then
                                    If da.GetString(8).Substring(0, 1) = "３" Then
                                        sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", cn)
                                        sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                        sqlcmd.Parameters.AddWithValue("@XDrawno", If(da.IsDBNull(2), "", da.GetString(2)))
                                    ElseIf da.GetString(8).Substring(0, 1) = "２" Then
                                        sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", cn)
                                        sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                        sqlcmd.Parameters.AddWithValue("@XParts", If(da.IsDBNull(1), "", da.GetString(1)))
                                    ElseIf da.GetString(8).Substring(0, 1) = "１" Then
                                        sqlcmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", cn)
                                        sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                        sqlcmd.Parameters.AddWithValue("@XParts", If(da.IsDBNull(1), "", da.GetString(1)))
                                        sqlcmd.Parameters.AddWithValue("@XDrawno", If(da.IsDBNull(2), "", da.GetString(2)))
                                    End If
                                End If
                                da1 = sqlcmd.ExecuteReader()
                                intImageFound = 0
                                ' Each ImageData row found adds one path subitem. intImageFound stays 0 when
                                ' none is found, so the row still gets one empty path column.
                                While da1.Read()
                                    sqlcmd = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", cn)
                                    sqlcmd.Parameters.AddWithValue("@XCompany", da.GetString(0))
                                    sqlcmd.Parameters.AddWithValue("@XName", da1.GetString(5))
                                    da2 = sqlcmd.ExecuteReader()
                                    While da2.Read()
                                        '----パスがあればパスを表示
                                        If da2.IsDBNull(3) Then
                                            li.SubItems.Add("")
                                        Else
                                            li.SubItems.Add(da2.GetString(3)) 'ImagePath
                                        End If
                                        intImageFound = 1
                                    End While
                                    da2.Close()

                                End While
                                da1.Close()
                                If intImageFound = 0 Then
                                    li.SubItems.Add("") 'ImagePath
                                End If
                            Else
                                li.SubItems.Add("") 'ImagePath
                            End If
                            ' The part name, or "" when null, is kept as the item's tooltip.
                            li.ToolTipText = If(da.IsDBNull(1), "", da.GetString(1))  '部品名称をToolTipTextに入れとく
                            ListView1.Items.Add(li)    '行を確定
                        End If

                    End If
                Next
            End While
            ' The connection is closed here on success, and the Finally disposes it again on every
            ' path.
            cn.Close()
            cn.Dispose()

            '--画像クリア
            PictureBox1.ImageLocation = Nothing
            PictureBox1.Image = Nothing
            Me.画像_.Enabled = False
            RichTextBox1.Text = Nothing
            '--納期切れがない場合、メニューバー印刷処理を非活性化
            納期変更UToolStripMenuItem.Enabled = False

            納期変更UToolStripMenuItem1.Enabled = False
            納期削除DToolStripMenuItem.Enabled = False
            納期削除DToolStripMenuItem1.Enabled = False

            ' Printing the full list is allowed only when the search listed at least one row.
            If ListView1.Items.Count <> 0 Then
                納期印刷PToolStripMenuItem.Enabled = True '納期印刷印刷処理
            Else
                納期印刷PToolStripMenuItem.Enabled = False '納期印刷印刷処理
            End If

            ' These flags override the Enabled values set inside the loop. A menu enabled on an
            ' earlier search is switched off when this search found no such row.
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

            ' The combined print item needs both an overdue row and a row due soon.
            If intOverdue = 1 And intDueSoon = 1 Then
                納期印刷納期切れ2日前ToolStripMenuItem.Enabled = True
            Else
                納期印刷納期切れ2日前ToolStripMenuItem.Enabled = False
            End If
            在庫.Enabled = False
        Catch ex As Exception
            ' Errors are appended to logu.txt in the working directory with a timestamp and the
            ' 納期管理9 tag. The file is created first when it does not exist, and then the message is
            ' shown to the user.
            If File.Exists(IO.Path.GetFullPath("./logu.txt")) = True Then
                TextFile = File.AppendText(IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理9]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理9]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        Finally
            cn.Dispose()
        End Try
        Cursor.Current = System.Windows.Forms.Cursors.Arrow
    End Sub
    '--クリアクリックで全消去
    Private Sub クリア_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles クリア.Click
        ' Only the search text is cleared. The listed rows stay until the next search.
        TextBox1.Text = Nothing
    End Sub
    '--在庫クリック、在庫遷移
    Private Sub 在庫_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 在庫.Click
        Dim frmMain2A As New frmMain2A
        ' The form reference and the mode value 2 are set before ShowDialog so that frmMain2A can
        ' read them when it opens. The dialog is modal, and it is disposed once it closes.
        X_frmMain2B = Me
        intfrmMain2ACheck = 2
        frmMain2A.ShowDialog()
        frmMain2A.Dispose()
    End Sub
    '--前画像クリック、画像を別のフォームで表示
    Private Sub 画像__Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像_.Click
        Try
            ' Subitem 15 takes precedence, opened under strDirectory's image2 folder. When it is
            ' empty, subitem 16 is opened under the image folder. The stored text is appended
            ' directly after the folder name. With nothing selected, Item(0) throws and the
            ' handler returns silently.
            If ListView1.SelectedItems.Item(0).SubItems(15).Text = Nothing Then
                If ListView1.SelectedItems.Item(0).SubItems(16).Text <> Nothing Then   '別フォルダ
                    Process.Start(strDirectory & "\" & "image" & ListView1.SelectedItems.Item(0).SubItems(16).Text)
                End If
            Else
                Process.Start(strDirectory & "\" & "image2" & ListView1.SelectedItems.Item(0).SubItems(15).Text)
            End If

        Catch ex As Exception
            Return
        End Try
    End Sub
    '--閉じるボタンクリックで閉じる
    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub
    '--検索コンボボックスに応じて、検索テキストボックスを日本語にするか、英語にするか
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The IME is on for company and part-name searches, which take Japanese text, and off for
        ' drawing numbers.
        If ComboBox1.Text = "会社名" Then
            TextBox1.ImeMode = ImeMode.On
        ElseIf ComboBox1.Text = "品名" Then
            TextBox1.ImeMode = ImeMode.On
        ElseIf ComboBox1.Text = "図番" Then
            TextBox1.ImeMode = ImeMode.Off
        End If
    End Sub
    '--エンターでタブキー
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        ' Enter moves focus to the next control in tab order, and Handled keeps the key from
        ' reaching the text box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    '--図面ダブルクリックで、図面を大きな画面で開く
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        Try
            ' Uses the same rule as the image button: subitem 15 under image2 first, otherwise
            ' subitem 16 under image. Any failure, including no selection, is ignored.
            If ListView1.SelectedItems.Item(0).SubItems(15).Text = Nothing Then
                If ListView1.SelectedItems.Item(0).SubItems(16).Text <> Nothing Then   '別フォルダ
                    Process.Start(strDirectory & "\" & "image" & ListView1.SelectedItems.Item(0).SubItems(16).Text)
                End If
            Else
                Process.Start(strDirectory & "\" & "image2" & ListView1.SelectedItems.Item(0).SubItems(15).Text)
            End If

        Catch ex As Exception
            Return
        End Try
    End Sub
    '--会社名クリックでソート(ListView)
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' クリックされたコラムをコンパレータに設定し、Sortする。
        ListView1.ListViewItemSorter = New ListViewItemComparer(e.Column, ToolStripComboBox1.Text)
        ListView1.Sort()
    End Sub

    '--会社名クリックでソート(ListView)
    Private Sub ListView2_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView2.ColumnClick
        ' クリックされたコラムをコンパレータに設定し、Sortする。
        ListView2.ListViewItemSorter = New ListViewItemComparer(e.Column, ToolStripComboBox1.Text)
        ListView2.Sort()
    End Sub

    '--納期管理中の人間がキーを押して、背景色を変化させた時
    Private Sub ListView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress
        ' Backspace, Enter and Space recolour the selected row red, yellow or white. The print
        ' menus are then rebuilt from the colours of all rows, so manual colouring replaces the
        ' dates found by the search.
        Dim i, j, n4, n5 As Integer
        ' Nothing happens without a selection, because Item(0) would throw.
        If ListView1.SelectedItems.Count = 0 Then
            Return
        End If
        j = 0
        If e.KeyChar = ChrW(Keys.Back) Then 'バックスペースを押した時、赤にする
            ListView1.SelectedItems.Item(0).BackColor = System.Drawing.Color.Red
            j = 1
        ElseIf e.KeyChar = ChrW(Keys.Enter) Then  ''10キーエンターをクリックした時、黄色にする
            ListView1.SelectedItems.Item(0).BackColor = System.Drawing.Color.Yellow
            j = 1
        ElseIf e.KeyChar = ChrW(Keys.Space) Then  'スペースキーを押した時、白にする
            ListView1.SelectedItems.Item(0).BackColor = System.Drawing.Color.White
            j = 1
        End If

        ' Other keys change no colour and leave the menus as they were.
        If j = 1 Then '色に変化があった時のみ、以下のコードを検討する

            納期印刷納期切れRToolStripMenuItem.Enabled = False
            納期印刷2日前YToolStripMenuItem.Enabled = False
            納期印刷納期切れ2日前ToolStripMenuItem.Enabled = False

            i = 0
            n4 = 0
            n5 = 0
            ' n4 records that any row is red and n5 that any row is yellow. Each colour enables
            ' its own print item as it is found.
            While i <> ListView1.Items.Count
                If ListView1.Items.Item(i).BackColor = System.Drawing.Color.Red Then
                    納期印刷納期切れRToolStripMenuItem.Enabled = True
                    n4 = 1
                ElseIf ListView1.Items.Item(i).BackColor = System.Drawing.Color.Yellow Then
                    納期印刷2日前YToolStripMenuItem.Enabled = True
                    n5 = 1
                End If
                i = i + 1
            End While

            ' As in the search, the combined print item needs at least one red row and one yellow
            ' row.
            If n4 = 1 And n5 = 1 Then
                納期印刷納期切れ2日前ToolStripMenuItem.Enabled = True
            End If
        End If

    End Sub
End Class
