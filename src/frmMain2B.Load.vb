' Loads the undelivered rows of a local SQL Server Compact database into ListView1 when the form
' opens. Rows due today or tomorrow are coloured yellow and overdue rows red, and each row gets
' stock figures from PartsData and an image entry from ImageData. intfrmMain2BCheck chooses
' between the company selected in X_frmMain's list (1) and all companies (2), and also decides how
' each row is matched to PartsData. SizeChanged lays out columns and controls either for a
' maximized wide screen or at fixed sizes. The two menu handlers claim an edit lock row in
' EDitData before opening a modal dialog, and every handler logs exceptions to logu.txt under its
' own bracketed tag.
Imports System.Data.SqlServerCe
Imports System.IO

Partial Public Class frmMain2B
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one ListViewItem per DeriveryData row with subitems in a fixed order: status,
    ''' company, columns 1, 2, 3, 4, 9, 10 and 7, two stock cells, columns 5, 8 and 6, a mark,
    ''' column 13, then image cells. SizeChanged sizes columns by index in this order, so inserting
    ''' or moving a subitem shifts every later column.
    ''' </summary>
    Private Sub frmMain2B_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        If intfrmMain2BCheck = 1 Then
            Me.Text = "納期[個別]"
        ElseIf intfrmMain2BCheck = 2 Then
            Me.Text = "納期[全件]"
        End If

        Dim sqlconn As New SqlCeConnection
        Try

            ' GetFullPath resolves "./" against the process's current directory, so the database
            ' and log file are looked up there rather than next to the executable.
            Dim strDBPath As String = Path.GetFullPath("./Database1.sdf")
            Dim sqlcmd1 As SqlCeCommand
            Dim sqlread1 As SqlCeDataReader
            sqlconn.ConnectionString = "Data Source=" & strDBPath & ";"
            sqlconn.Open()

            ' Both queries keep only rows whose XState is "未納", ordered by XDerivery and then
            ' XCompany. Mode 1 needs an item selected in X_frmMain.ListView1, because
            ' SelectedItems(0) throws when the selection is empty and control then goes to the
            ' Catch.
            If intfrmMain2BCheck = 1 Then
                '選択された会社名により該当レコードをDeriveryDataテーブルより抽出   
                sqlcmd1 = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XState='" & "未納" & "' ORDER BY XDerivery,XCompany", sqlconn)
                sqlcmd1.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
            ElseIf intfrmMain2BCheck = 2 Then
                sqlcmd1 = New SqlCeCommand("SELECT * FROM DeriveryData WHERE XState='" & "未納" & "' ORDER BY XDerivery,XCompany", sqlconn)
            End If

            sqlread1 = sqlcmd1.ExecuteReader

            ' Each flag becomes 1 once any row is coloured yellow or red; after the loop, the two
            ' together enable the combined print menu item.
            Dim intDueSoon As Integer = 0
            Dim intOverdue As Integer = 0
            Dim intNo As Integer = 0

            While sqlread1.Read
                Dim itm As New ListViewItem

                ' The item's main text is column 11, the status that is later compared with "完納"
                ' to decide colouring.
                If sqlread1.IsDBNull(11) = True Then
                    itm.Text = ""
                Else
                    itm.Text = sqlread1.GetString(11)
                End If
                ' Column 0 is read without a null check and is also the XCompany value for the
                ' PartsData and ImageData lookups below.
                itm.SubItems.Add(sqlread1.GetString(0))
                If sqlread1.IsDBNull(1) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(1))
                End If

                If sqlread1.IsDBNull(2) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(2))
                End If
                If sqlread1.IsDBNull(3) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(3))
                    Dim dtToday As Date = Now


                    ' AddDays handles month and year rollover, so the last day of a month is
                    ' followed correctly by the first of the next.
                    Dim dtTomorrow As Date = dtToday.AddDays(1)

                    ' Column 3 is held as yyyyMMdd text, and today's key is the year followed by
                    ' the month and day padded to two digits, e.g. month 3 and day 5 give the year
                    ' followed by "0305". A match with today or tomorrow means yellow. Otherwise
                    ' the ElseIf compares strings: for equal-length digit strings, character order
                    ' equals date order, so any earlier date sorts at or below today and turns
                    ' red.
                    If sqlread1.GetString(3) = dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Or sqlread1.GetString(3) = dtTomorrow.Year & dtTomorrow.Month.ToString.PadLeft(2, "0"c) & dtTomorrow.Day.ToString.PadLeft(2, "0"c) Then
                        '2日前
                        '完納の色つけない　今のは色付け注意(納期過ぎたのに「完納」にしていないためおかしい) * 2014/4/22
                        If sqlread1.GetString(11) <> "完納" Then
                            ' Enabling the menu item inside this branch means that print option
                            ' only becomes available when at least one row qualifies.
                            itm.BackColor = Color.Yellow
                            納期印刷2日前YToolStripMenuItem.Enabled = True
                            intDueSoon = 1
                        End If
                    ElseIf sqlread1.GetString(3) <= dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Then
                        If sqlread1.GetString(11) <> "完納" Then
                            ' Red marks a date that is neither today nor tomorrow and sorts at or
                            ' before today, for rows not yet "完納".
                            itm.BackColor = Color.Red
                            納期印刷納期切れRToolStripMenuItem.Enabled = True
                            intOverdue = 1
                        End If
                    End If


                End If
                ' Columns 4, 9, 10 and 7 follow in that order, and each null becomes a blank cell
                ' so later subitem positions stay fixed.
                If sqlread1.IsDBNull(4) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(4))
                End If
                If sqlread1.IsDBNull(9) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(9))
                End If

                If sqlread1.IsDBNull(10) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(10))
                End If
                If sqlread1.IsDBNull(7) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(7))
                End If

                ' The first character of a code decides the PartsData key: full-width "３" matches
                ' XDrawno only, "２" matches XParts only, and "１" matches both, always together
                ' with XCompany. In mode 1 the code is subitem 2 of the item selected in
                ' X_frmMain, so it is the same for every row. A null part name or drawing number
                ' is passed as an empty string.
                If intfrmMain2BCheck = 1 Then
                    If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                        sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", sqlconn)
                        sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                        sqlcmd1.Parameters.AddWithValue("@XDrawno", If(sqlread1.IsDBNull(2), "", sqlread1.GetString(2)))
                    ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                        sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", sqlconn)
                        sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                        sqlcmd1.Parameters.AddWithValue("@XParts", If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1)))
                    ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                        sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", sqlconn)
                        sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                        sqlcmd1.Parameters.AddWithValue("@XParts", If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1)))
                        sqlcmd1.Parameters.AddWithValue("@XDrawno", If(sqlread1.IsDBNull(2), "", sqlread1.GetString(2)))
                    End If
                ElseIf intfrmMain2BCheck = 2 Then
                    ' In mode 2 the code comes from column 8 of each DeriveryData row, so rows
                    ' from different companies can use different keys. Substring(0, 1) needs
                    ' column 8 to be non-empty.
                    If sqlread1.GetString(8).Substring(0, 1) = "３" Then
                        sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", sqlconn)
                        sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                        sqlcmd1.Parameters.AddWithValue("@XDrawno", If(sqlread1.IsDBNull(2), "", sqlread1.GetString(2)))
                    ElseIf sqlread1.GetString(8).Substring(0, 1) = "２" Then
                        sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", sqlconn)
                        sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                        sqlcmd1.Parameters.AddWithValue("@XParts", If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1)))
                    ElseIf sqlread1.GetString(8).Substring(0, 1) = "１" Then
                        sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", sqlconn)
                        sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                        sqlcmd1.Parameters.AddWithValue("@XParts", If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1)))
                        sqlcmd1.Parameters.AddWithValue("@XDrawno", If(sqlread1.IsDBNull(2), "", sqlread1.GetString(2)))
                    End If
                End If

                Dim sqlread2 As SqlCeDataReader
                sqlread2 = sqlcmd1.ExecuteReader
                Dim number As Integer = 0
                Dim intDoneStock As Integer = 0
                Dim intUndoneStock As Integer = 0
                Dim intAnyDoneStock As Integer = 0
                Dim intAnyUndoneStock As Integer = 0
                ' Columns 3 and 4 are text and are converted to Integer on assignment.
                ' intDoneStock and intUndoneStock end up holding the last row's values, while the
                ' intAny flags switch to 1 at the first non-zero value and stay there. number
                ' counts the matching part rows.
                While sqlread2.Read
                    If sqlread2.IsDBNull(3) = True Then
                    Else
                        intDoneStock = sqlread2.GetString(3)
                        If intDoneStock <> 0 And intAnyDoneStock = 0 Then
                            intAnyDoneStock = 1
                        End If
                    End If
                    If sqlread2.IsDBNull(4) = True Then
                    Else
                        intUndoneStock = sqlread2.GetString(4)
                        If intUndoneStock <> 0 And intAnyUndoneStock = 0 Then
                            intAnyUndoneStock = 1
                        End If
                    End If
                    number = number + 1
                End While
                sqlread2.Close()

                ' Example: no part rows gives "-" and "-"; one row with 5 and 0 gives "5" and "0";
                ' three rows where only one has a non-zero column 3 and all have zero in column 4
                ' give "有" and "無".
                If number = 0 Then
                    itm.SubItems.Add("-")
                    itm.SubItems.Add("-")
                ElseIf number = 1 Then
                    itm.SubItems.Add(intDoneStock)
                    itm.SubItems.Add(intUndoneStock)
                ElseIf number <> 1 Then
                    If intAnyDoneStock = 1 Then
                        itm.SubItems.Add("有")
                    Else
                        itm.SubItems.Add("無")
                    End If
                    If intAnyUndoneStock = 1 Then
                        itm.SubItems.Add("有")
                    Else
                        itm.SubItems.Add("無")
                    End If
                End If

                ' Column 5 is shown as is, followed by column 8 (the code used above) and column 6
                ' read as Int32 without a null check.
                If sqlread1.IsDBNull(5) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(5))
                End If
                itm.SubItems.Add(sqlread1.GetString(8))
                itm.SubItems.Add(sqlread1.GetInt32(6).ToString)
                ' The mark cell shows "●" when column 5 has text. VB compares a String with
                ' Nothing as if it were "", so an empty string in column 5 also leaves the cell
                ' blank.
                If sqlread1.IsDBNull(5) = True Then
                    itm.SubItems.Add("")
                ElseIf sqlread1.GetString(5) <> Nothing Then
                    itm.SubItems.Add("●")
                Else
                    itm.SubItems.Add("")
                End If
                If sqlread1.IsDBNull(13) = True Then
                    itm.SubItems.Add("")
                Else
                    itm.SubItems.Add(sqlread1.GetString(13))
                End If

                ' Images are only looked up when exactly one part row matched; every other count
                ' gets a single blank cell, so the item always has an image position. The
                ' PartsData command is rebuilt with the same key rule as above.
                If number = 1 Then
                    If intfrmMain2BCheck = 1 Then
                        If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                            sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", sqlconn)
                            sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                            sqlcmd1.Parameters.AddWithValue("@XDrawno", If(sqlread1.IsDBNull(2), "", sqlread1.GetString(2)))
                        ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                            sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", sqlconn)
                            sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                            sqlcmd1.Parameters.AddWithValue("@XParts", If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1)))
                        ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                            sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", sqlconn)
                            sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                            sqlcmd1.Parameters.AddWithValue("@XParts", If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1)))
                            sqlcmd1.Parameters.AddWithValue("@XDrawno", If(sqlread1.IsDBNull(2), "", sqlread1.GetString(2)))
                        End If
                    ElseIf intfrmMain2BCheck = 2 Then
                        If sqlread1.GetString(8).Substring(0, 1) = "３" Then
                            sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", sqlconn)
                            sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                            sqlcmd1.Parameters.AddWithValue("@XDrawno", If(sqlread1.IsDBNull(2), "", sqlread1.GetString(2)))
                        ElseIf sqlread1.GetString(8).Substring(0, 1) = "２" Then
                            sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", sqlconn)
                            sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                            sqlcmd1.Parameters.AddWithValue("@XParts", If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1)))
                        ElseIf sqlread1.GetString(8).Substring(0, 1) = "１" Then
                            sqlcmd1 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", sqlconn)
                            sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                            sqlcmd1.Parameters.AddWithValue("@XParts", If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1)))
                            sqlcmd1.Parameters.AddWithValue("@XDrawno", If(sqlread1.IsDBNull(2), "", sqlread1.GetString(2)))
                        End If
                    End If
                    ' The single part row's column 5 is the XName searched in ImageData for the
                    ' same company. Each ImageData match appends its column 3 (blank if null), so
                    ' several matches add several cells.
                    sqlread2 = sqlcmd1.ExecuteReader

                    Dim intImageNumber As Integer = 0
                    Dim sqlread3 As SqlCeDataReader
                    While sqlread2.Read
                        sqlcmd1 = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", sqlconn)
                        sqlcmd1.Parameters.AddWithValue("@XCompany", sqlread1.GetString(0))
                        sqlcmd1.Parameters.AddWithValue("@XName", sqlread2.GetString(5))
                        sqlread3 = sqlcmd1.ExecuteReader
                        While sqlread3.Read
                            If sqlread3.IsDBNull(3) = True Then
                                itm.SubItems.Add("")
                            Else
                                itm.SubItems.Add(sqlread3.GetString(3))
                            End If

                            ' This marks that at least one image cell was added, so the blank
                            ' fallback below is skipped.
                            intImageNumber = 1

                        End While
                        sqlread3.Close()
                    End While
                    sqlread2.Close()
                    If intImageNumber = 0 Then
                        itm.SubItems.Add("")
                    End If
                Else
                    itm.SubItems.Add("")
                End If
                ' The tooltip shows column 1, and a null gives an empty tooltip.
                itm.ToolTipText = If(sqlread1.IsDBNull(1), "", sqlread1.GetString(1))

                ListView1.Items.Add(itm)                    'レコード１つのデータを表示
            End While
            ' The connection is closed once every row is loaded; the Finally block disposes it
            ' again, which IDisposable allows.
            sqlconn.Close()
            sqlconn.Dispose()
            If ListView1.Items.Count <> 0 Then
                納期印刷PToolStripMenuItem.Enabled = True
            End If
            ' The combined print option needs both a due-soon row and an overdue row in the loaded
            ' list.
            If intDueSoon = 1 And intOverdue = 1 Then
                納期印刷納期切れ2日前ToolStripMenuItem.Enabled = True
            End If

            '完納を非表示
            ToolStripComboBox1.SelectedIndex = 0
            ToolStripComboBox2.SelectedIndex = 0
            ComboBox1.SelectedIndex = 1
        Catch ex As Exception
            ' Each failure appends a timestamp, the tag "[納期管理2]" and the message. If the log is
            ' missing, CreateText makes an empty file first and AppendText then writes to it. The
            ' writer is closed after each write, so the file is not held open.
            If System.IO.File.Exists(Path.GetFullPath("./logu.txt")) = True Then
                TextFile = System.IO.File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Now.ToString & "[納期管理2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Now.ToString & "[納期管理2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            ' The message box follows logging, and the cursor reset after the Try runs on both
            ' success and failure.
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "メッセージ")
        Finally
            sqlconn.Dispose()
        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Three layouts. Maximized on a primary screen at least 1600 wide: 14-point fonts, wider
    ''' columns and positions computed from the form size. Maximized on a narrower screen: only
    ''' column 6 and the headers of columns 5 and 6 change, and fonts and other widths stay as they
    ''' were. Not maximized: 8-point fonts and fixed sizes. The width comes from the primary screen,
    ''' not the screen the form is on.
    ''' </summary>
    Private Sub frmMain2B_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged

        Dim screenSizWdth = Screen.PrimaryScreen.Bounds.Width

        If WindowState = FormWindowState.Maximized Then

            If screenSizWdth >= 1600 Then

                ListView1.Font = New Font(ListView1.Font.Name, 14)
                ListView2.Font = New Font(ListView2.Font.Name, 14)
                RichTextBox1.Font = New Font(RichTextBox1.Font.Name, 14)

                ' The indices follow the subitem order built at load; columns 11 to 13 are not
                ' resized here.
                ListView1.Columns(0).Width = 60         '状況
                ListView1.Columns(1).Width = 350        '会社名
                ListView1.Columns(2).Width = 350        '品名
                ListView1.Columns(3).Width = 260        '図番

                ListView1.Columns(4).Width = 95        '納期
                ListView1.Columns(5).Width = 95        '注文数
                ListView1.Columns(6).Width = 95       '現品数
                ListView1.Columns(7).Width = 70         '管理工程
                ListView1.Columns(8).Width = 90       '材質
                ListView1.Columns(9).Width = 90       '処理
                ListView1.Columns(10).Width = 90       '保護

                ListView1.Columns(14).Width = 60       '保護

            End If

            ' The headers of columns 5 and 6 follow ToolStripComboBox2: "未納" gives "注文数"/"納品数",
            ' "完納" gives "出荷日"/"注文数", and "全て" gives "出荷日"/"注文数/納品数". Any other text leaves the
            ' headers unchanged.
            If ToolStripComboBox2.Text = "未納" Then
                If screenSizWdth >= 1600 Then
                    ListView1.Columns(6).Width = 95
                Else
                    ListView1.Columns(6).Width = 80       '納品数
                End If
                ListView1.Columns(5).Text = "注文数"
                ListView1.Columns(6).Text = "納品数"
            ElseIf ToolStripComboBox2.Text = "完納" Then
                If screenSizWdth >= 1600 Then
                    ListView1.Columns(6).Width = 95
                Else
                    ListView1.Columns(6).Width = 80       '注文数
                End If
                ListView1.Columns(5).Text = "出荷日"
                ListView1.Columns(6).Text = "注文数"
            ElseIf ToolStripComboBox2.Text = "全て" Then
                If Me.WindowState = FormWindowState.Maximized Then
                    If screenSizWdth >= 1600 Then
                        ListView1.Columns(6).Width = 160
                    Else
                        ListView1.Columns(6).Width = 80
                    End If
                Else
                    ListView1.Columns(6).Width = 95
                End If
                ListView1.Columns(5).Text = "出荷日"
                ListView1.Columns(6).Text = "注文数/納品数"
            End If

            If screenSizWdth >= 1600 Then

                在庫.Size = New System.Drawing.Size(400, 20)
                在庫.Location = New System.Drawing.Point(Size.Width - 422, 61)
                ' Sizes follow the form size W×H. For example, W = 1920 gives ListView1 a width of
                ' 1885, and its height of H−340 leaves room for the 190-pixel panels below.
                ListView1.Size = New System.Drawing.Size(Size.Width - 35, Size.Height - 340)

                ListView2.Size = New System.Drawing.Size(535, 190)
                ' ListView2 spans from W−557 to W−22. RichTextBox1 spans from 203 to W−562, so
                ' there is a 5-pixel gap between them. Both start at H−250 and end at H−60, where
                ' the close button begins.
                ListView2.Location = New System.Drawing.Point(Size.Width - 557, Size.Height - 250)

                RichTextBox1.Size = New System.Drawing.Size(Size.Width - 765, 190)
                RichTextBox1.Location = New System.Drawing.Point(203, Size.Height - 250)

                画像_.Location = New System.Drawing.Point(12, Size.Height - 85)
                閉じる.Size = New System.Drawing.Size(Size.Width - 35, 23)
                閉じる.Location = New System.Drawing.Point(12, Size.Height - 60)

                PictureBox1.Size = New System.Drawing.Size(185, 160)
                ' PictureBox1 spans from H−250 to H−90, just above 画像_ at H−85.
                PictureBox1.Location = New System.Drawing.Point(12, Size.Height - 250)
            End If

        Else

            ' Leaving the maximized state restores the small fonts and the fixed geometry, which
            ' undoes the wide layout.
            ListView1.Font = New Font(ListView1.Font.Name, 8)
            ListView2.Font = New Font(ListView2.Font.Name, 8)
            RichTextBox1.Font = New Font(RichTextBox1.Font.Name, 8)

            ListView1.Columns(0).Width = 60         '状況
            ListView1.Columns(1).Width = 205        '会社名
            ListView1.Columns(2).Width = 200        '品名
            ListView1.Columns(3).Width = 140        '図番

            ListView1.Columns(4).Width = 80        '納期
            ListView1.Columns(5).Width = 80        '注文数
            ListView1.Columns(6).Width = 80       '現品数
            ListView1.Columns(7).Width = 60         '管理工程
            ListView1.Columns(8).Width = 80       '材質
            ListView1.Columns(9).Width = 60       '処理
            ListView1.Columns(10).Width = 60       '保護

            ListView1.Columns(14).Width = 60       '保護

            If ToolStripComboBox2.Text = "未納" Then
                ListView1.Columns(6).Width = 80       '納品数
                ListView1.Columns(5).Text = "注文数"
                ListView1.Columns(6).Text = "納品数"
            ElseIf ToolStripComboBox2.Text = "完納" Then
                ListView1.Columns(6).Width = 80       '注文数
                ListView1.Columns(5).Text = "出荷日"
                ListView1.Columns(6).Text = "注文数"
            ElseIf ToolStripComboBox2.Text = "全て" Then
                If Me.WindowState = FormWindowState.Maximized Then
                    If screenSizWdth >= 1600 Then
                        ListView1.Columns(6).Width = 160
                    Else
                        ListView1.Columns(6).Width = 80
                    End If
                Else
                    ListView1.Columns(6).Width = 95
                End If

                ListView1.Columns(5).Text = "出荷日"
                ListView1.Columns(6).Text = "注文数/納品数"
            End If

            在庫.Size = New System.Drawing.Size(172, 20)
            在庫.Location = New System.Drawing.Point(1000, 61)
            ' Fixed positions: RichTextBox1 covers x 203 to 631 and ListView2 covers 637 to 1172,
            ' the same right edge as the close button (12 + 1160).
            ListView1.Size = New System.Drawing.Size(1160, 337)

            ListView2.Size = New System.Drawing.Size(535, 132)
            ListView2.Location = New System.Drawing.Point(637, 430)

            RichTextBox1.Size = New System.Drawing.Size(428, 132)
            RichTextBox1.Location = New System.Drawing.Point(203, 430)
            画像_.Location = New System.Drawing.Point(12, 539)
            閉じる.Size = New System.Drawing.Size(1160, 23)
            閉じる.Location = New System.Drawing.Point(12, 568)

            PictureBox1.Size = New System.Drawing.Size(185, 103)
            PictureBox1.Location = New System.Drawing.Point(12, 430)

        End If


    End Sub

    ''' <summary>
    ''' The EDitData row with Xno '1' serves as a single edit lock: column 1 is the flag and column
    ''' 2 is the PC holding it. A flag of "0" (the string is compared numerically with 0) is claimed
    ''' by writing "1" and this machine's name. When the flag is set, the same machine passes
    ''' through, while another machine gets a message and the dialog is not opened. If no such row
    ''' exists, the loop does nothing and the dialog opens anyway.
    ''' </summary>
    Private Sub 登録IToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期登録IToolStripMenuItem1.Click

        Dim sqlconn As New SqlCeConnection
        Try
            Dim strDBPath As String = Path.GetFullPath("./Database1.sdf")
            Dim sqlcmd1 As SqlCeCommand
            Dim sqlread1 As SqlCeDataReader

            sqlconn.ConnectionString = "Data Source=" & strDBPath & ";"
            sqlconn.Open()

            sqlcmd1 = New SqlCeCommand("SELECT * FROM EDitData WHERE Xno='1'", sqlconn)
            sqlread1 = sqlcmd1.ExecuteReader
            While sqlread1.Read
                If sqlread1.GetString(1) = 0 Then
                    sqlcmd1 = New SqlCeCommand("UPDATE EDitData SET XEditCheck='" & "1" & "',XPcName=@XPcName WHERE XNo='" & "1" & "'", sqlconn)
                    sqlcmd1.Parameters.AddWithValue("@XPcName", Environment.MachineName)
                    sqlcmd1.ExecuteNonQuery()
                Else
                    If sqlread1.GetString(2) <> Environment.MachineName Then
                        ' The reader and connection are closed before the early exit; the Finally
                        ' block then disposes the connection a second time.
                        MsgBox("PC名「" & sqlread1.GetString(2) & "」が編集中です。しばらくお待ち下さい。", vbOKOnly, "メッセージ")
                        sqlread1.Close()
                        sqlconn.Close()
                        sqlconn.Dispose()
                        Exit Sub
                    End If
                End If
            End While

            sqlconn.Close()
            sqlconn.Dispose()

            ' X_frmMain2B is set to this form before the modal dialog opens. ShowDialog blocks
            ' until the dialog closes, and the dialog is disposed afterwards.
            Dim frmInsert3 As New frmInsert3
            X_frmMain2B = Me
            frmInsert3.ShowDialog()
            frmInsert3.Dispose()

        Catch ex As Exception
            ' This uses the same log routine as the load handler, tagged "[納期管理3]" so entries show
            ' which handler failed.
            If System.IO.File.Exists(Path.GetFullPath("./logu.txt")) = True Then
                TextFile = System.IO.File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Now.ToString & "[納期管理3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Now.ToString & "[納期管理3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "メッセージ")
        Finally
            sqlconn.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' This takes the same EDitData lock as the register handler. Exactly one selected item in
    ''' ListView1 opens frmUpdate3, while zero or several selected items open frmUpdate3_2.
    ''' </summary>
    Private Sub 変更UToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期変更UToolStripMenuItem.Click

        Try
            Dim sqlconn As New SqlCeConnection
            Dim strDBPath As String = Path.GetFullPath("./Database1.sdf")
            Dim sqlcmd1 As SqlCeCommand
            Dim sqlread1 As SqlCeDataReader

            sqlconn.ConnectionString = "Data Source=" & strDBPath & ";"
            sqlconn.Open()

            sqlcmd1 = New SqlCeCommand("SELECT * FROM EDitData WHERE Xno='1'", sqlconn)
            sqlread1 = sqlcmd1.ExecuteReader
            While sqlread1.Read
                If sqlread1.GetString(1) = 0 Then
                    sqlcmd1 = New SqlCeCommand("UPDATE EDitData SET XEditCheck='" & "1" & "',XPcName=@XPcName WHERE XNo='" & "1" & "'", sqlconn)
                    sqlcmd1.Parameters.AddWithValue("@XPcName", Environment.MachineName)
                    sqlcmd1.ExecuteNonQuery()
                Else
                    If sqlread1.GetString(2) <> Environment.MachineName Then
                        MsgBox("PC名「" & sqlread1.GetString(2) & "」が編集中です。しばらくお待ち下さい。", vbOKOnly, "メッセージ")
                        sqlread1.Close()
                        sqlconn.Close()
                        sqlconn.Dispose()
                        Exit Sub
                    End If
                End If
            End While

            sqlconn.Close()
            sqlconn.Dispose()

            ' Only a selection count of exactly 1 picks frmUpdate3; an empty selection falls
            ' through to frmUpdate3_2.
            If ListView1.SelectedItems.Count = 1 Then
                Dim frmUpdate3 As New frmUpdate3
                X_frmMain2B = Me
                frmUpdate3.ShowDialog()
                frmUpdate3.Dispose()
            Else
                Dim frmUpdate3_2 As New frmUpdate3_2
                X_frmMain2B = Me
                frmUpdate3_2.ShowDialog()
                frmUpdate3_2.Dispose()
            End If

        Catch ex As Exception
            ' Failures are logged with the tag "[納期管理4]", using the same create-then-append
            ' routine as the other handlers.
            If System.IO.File.Exists(Path.GetFullPath("./logu.txt")) = True Then
                TextFile = System.IO.File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Now.ToString & "[納期管理4]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Now.ToString & "[納期管理4]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, vbExclamation + vbOKOnly, "メッセージ")
        End Try

    End Sub
End Class
