' Rebuilds ListView1 whenever ToolStripComboBox3 changes, reading DeriveryData rows from the SQL
' Server Compact file Database1.sdf and keeping those whose column 3 matches the combo text.
' intfrmMain2BCheck sets the query scope: 1 limits it to the company selected in
' X_frmMain.ListView1, and 2 takes every company. ToolStripComboBox2 can narrow the rows to one
' XState. Each kept row becomes a list item coloured by due date, with stock figures summarised
' from PartsData and, when exactly one part matches, a name looked up in ImageData. The overdue
' and due-soon flags gathered in the loop then decide which print menu items are enabled, and any
' exception is appended to logu.txt and shown in a message box.
Partial Public Class frmMain2B
    Inherits System.Windows.Forms.Form

    Private Sub ToolStripComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox3.SelectedIndexChanged
        ' The whole reload runs only while intPage2BCheck is 1; otherwise the selection change is
        ' ignored and the cursor is left alone.
        If intPage2BCheck = 1 Then
            Cursor.Current = Cursors.WaitCursor


            Dim Cn = New SqlServerCe.SqlCeConnection 'Database1.sdfに接続する
            Try
                ' The sorter is set before the lists are cleared and refilled, so items are placed
                ' in sorted order as they are added; the comparer is built from index 4 and
                ' ToolStripComboBox1's text.
                ListView1.ListViewItemSorter = New ListViewItemComparer(4, ToolStripComboBox1.Text)

                ListView1.Items.Clear()
                ListView2.Items.Clear()


                ' GetFullPath resolves the relative name against the process's current directory,
                ' so the database must sit in the working directory, not necessarily beside the
                ' executable.
                Dim strDBPath As String = System.IO.Path.GetFullPath("./Database1.sdf")
                Cn.ConnectionString = "Data Source=" + strDBPath + ";"
                Cn.Open()

                Dim Cm As SqlServerCe.SqlCeCommand
                Dim Dr As SqlServerCe.SqlCeDataReader
                Dim Dr2 As SqlServerCe.SqlCeDataReader

                ' intfrmMain2BCheck must be 1 or 2 here; for any other value Cm is never assigned
                ' and ExecuteReader throws, which ends the load in the Catch.
                If intfrmMain2BCheck = 1 Then
                    ' Only the two exact texts "未納" and "完納" add an XState condition; any other
                    ' combo text, such as "全て", leaves the state unfiltered.
                    If ToolStripComboBox2.Text = "未納" Or ToolStripComboBox2.Text = "完納" Then
                        Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany AND XState=@XState ORDER BY XDerivery,XCompany", Cn)
                        ' Mode 1 needs a selected row in X_frmMain.ListView1; with none,
                        ' SelectedItems(0) throws and the load stops in the Catch.
                        Cm.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                        Cm.Parameters.AddWithValue("@XState", ToolStripComboBox2.Text)
                    Else
                        Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM DeriveryData WHERE XCompany=@XCompany ORDER BY XDerivery,XCompany", Cn)
                        Cm.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                    End If
                ElseIf intfrmMain2BCheck = 2 Then
                    If ToolStripComboBox2.Text = "未納" Or ToolStripComboBox2.Text = "完納" Then
                        Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM DeriveryData WHERE XState=@XState ORDER BY XDerivery,XCompany", Cn)
                        Cm.Parameters.AddWithValue("@XState", ToolStripComboBox2.Text)
                    Else
                        Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM DeriveryData ORDER BY XDerivery,XCompany", Cn)
                    End If
                End If

                Dr = Cm.ExecuteReader()
                Dim intOverdue As Integer = 0
                Dim intDueSoon As Integer = 0


                ' The year or date filter is applied here in code rather than in SQL, so every row
                ' of the query is read and tested.
                Do While Dr.Read()


                    Dim intCheck As Integer = 0
                    ' A null column 3 leaves intCheck at 0 and drops the row. An exact match keeps
                    ' it, and otherwise the first four characters are compared, so four-character
                    ' combo text matches any stored value that begins with it.
                    If Dr.IsDBNull(3) Then
                    ElseIf Dr.GetString(3) = ToolStripComboBox3.Text Then
                        intCheck = 1
                    Else
                        ' A value shorter than four characters makes Substring throw; the empty
                        ' Catch swallows that and the row is simply skipped.
                        Try
                            If Dr.GetString(3).Substring(0, 4) = ToolStripComboBox3.Text Then
                                intCheck = 1
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    If intCheck = 1 Then

                        Dim Lvuiki = New ListViewItem

                        ' The item's first column shows the state from column 11, which the
                        ' colouring below also checks against "完納".
                        If Dr.IsDBNull(11) Then


                            Lvuiki.Text = ""
                        Else
                            Lvuiki.Text = Dr.GetString(11)
                        End If


                        ' Column 0 is read without a null check, so a null company there ends the
                        ' whole load in the outer Catch.
                        Lvuiki.SubItems.Add(Dr.GetString(0))

                        If Dr.IsDBNull(1) Then
                            Lvuiki.SubItems.Add("")
                        Else
                            Lvuiki.SubItems.Add(Dr.GetString(1))
                        End If

                        If Dr.IsDBNull(2) Then
                            Lvuiki.SubItems.Add("")
                        Else
                            Lvuiki.SubItems.Add(Dr.GetString(2))
                        End If

                        If Dr.IsDBNull(3) Then
                            Lvuiki.SubItems.Add("")
                        Else
                            Lvuiki.SubItems.Add(Dr.GetString(3))

                            ' Today and tomorrow are rendered as year, two-digit month and
                            ' two-digit day with PadLeft, so month 3 and day 7 become "03" and
                            ' "07". Column 3 must use the same fixed-width digit form for these
                            ' comparisons to hold.
                            Dim dtToday As Date = DateTime.Now
                            Dim dtTomorrow As Date = dtToday.AddDays(1)

                            ' The first branch catches today and tomorrow (yellow), so the ElseIf
                            ' below can only match dates strictly before today (red). Items whose
                            ' state is "完納" are never coloured.
                            If Dr.GetString(3) = dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Or Dr.GetString(3) = dtTomorrow.Year & dtTomorrow.Month.ToString.PadLeft(2, "0"c) & dtTomorrow.Day.ToString.PadLeft(2, "0"c) Then
                                If Dr.IsDBNull(11) OrElse Dr.GetString(11) <> "完納" Then
                                    Lvuiki.BackColor = Color.Yellow
                                    納期印刷2日前YToolStripMenuItem.Enabled = True
                                    intDueSoon = 1
                                End If

                            ElseIf Dr.GetString(3) <= dtToday.Year & dtToday.Month.ToString.PadLeft(2, "0"c) & dtToday.Day.ToString.PadLeft(2, "0"c) Then
                                If Dr.IsDBNull(11) OrElse Dr.GetString(11) <> "完納" Then
                                    Lvuiki.BackColor = Color.Red
                                    納期印刷納期切れRToolStripMenuItem.Enabled = True
                                    intOverdue = 1
                                End If
                            End If
                        End If

                        ' The two columns added here depend on the state filter. "未納" shows
                        ' columns 4 and 9, "完納" shows 12 and 4, and "全て" shows 12 plus 4 joined to
                        ' 9. For any other combo text nothing is added, which shifts every later
                        ' column of the item left by two.
                        If ToolStripComboBox2.Text = "未納" Then
                            If Dr.IsDBNull(4) Then
                                Lvuiki.SubItems.Add("")
                            Else
                                Lvuiki.SubItems.Add(Dr.GetString(4))
                            End If
                            If Dr.IsDBNull(9) Then
                                Lvuiki.SubItems.Add("")
                            Else
                                Lvuiki.SubItems.Add(Dr.GetString(9))
                            End If

                        ElseIf ToolStripComboBox2.Text = "完納" Then
                            If Dr.IsDBNull(12) Then
                                Lvuiki.SubItems.Add("")
                            Else
                                Lvuiki.SubItems.Add(Dr.GetString(12))
                            End If

                            If Dr.IsDBNull(4) Then
                                Lvuiki.SubItems.Add("")
                            Else
                                Lvuiki.SubItems.Add(Dr.GetString(4))
                            End If

                        ElseIf ToolStripComboBox2.Text = "全て" Then
                            If Dr.IsDBNull(12) Then
                                Lvuiki.SubItems.Add("")
                            Else
                                Lvuiki.SubItems.Add(Dr.GetString(12))
                            End If

                            If Dr.IsDBNull(4) Then
                                Lvuiki.SubItems.Add("")
                            Else
                                ' Column 9 is appended only when present, so values "A" and "B"
                                ' give "A/B", while a null column 9 shows "A" alone.
                                If Dr.IsDBNull(9) Then
                                    Lvuiki.SubItems.Add(Dr.GetString(4))
                                Else
                                    Lvuiki.SubItems.Add(Dr.GetString(4) + "/" + Dr.GetString(9))
                                End If
                            End If


                        End If
                        If Dr.IsDBNull(10) Then
                            Lvuiki.SubItems.Add("")
                        Else
                            Lvuiki.SubItems.Add(Dr.GetString(10))
                        End If

                        If Dr.IsDBNull(7) Then
                            Lvuiki.SubItems.Add("")
                        Else
                            Lvuiki.SubItems.Add(Dr.GetString(7))
                        End If

                        ' The PartsData key depends on the first character of a code: the selected
                        ' X_frmMain row's third column in mode 1, or this row's column 8 in mode
                        ' 2. "３" matches on drawing number, "２" on parts, and "１" on both. Any
                        ' other character leaves Cm holding whatever command it last had.
                        If intfrmMain2BCheck = 1 Then

                            If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", Cn)
                                Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                Cm.Parameters.AddWithValue("@XDrawno", If(Dr.IsDBNull(2), "", Dr.GetString(2)))
                            ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                                Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", Cn)
                                Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                Cm.Parameters.AddWithValue("@XParts", If(Dr.IsDBNull(1), "", Dr.GetString(1)))
                            ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", Cn)
                                Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                Cm.Parameters.AddWithValue("@XParts", If(Dr.IsDBNull(1), "", Dr.GetString(1)))
                                Cm.Parameters.AddWithValue("@XDrawno", If(Dr.IsDBNull(2), "", Dr.GetString(2)))
                            End If

                        ElseIf intfrmMain2BCheck = 2 Then

                            ' Column 8 is read without a null or length check, so a null or empty
                            ' value throws and ends the load.
                            If Dr.GetString(8).Substring(0, 1) = "３" Then
                                Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", Cn)
                                Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                Cm.Parameters.AddWithValue("@XDrawno", If(Dr.IsDBNull(2), "", Dr.GetString(2)))
                            ElseIf Dr.GetString(8).Substring(0, 1) = "２" Then
                                Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", Cn)
                                Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                Cm.Parameters.AddWithValue("@XParts", If(Dr.IsDBNull(1), "", Dr.GetString(1)))
                            ElseIf Dr.GetString(8).Substring(0, 1) = "１" Then
                                Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", Cn)
                                Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                Cm.Parameters.AddWithValue("@XParts", If(Dr.IsDBNull(1), "", Dr.GetString(1)))
                                Cm.Parameters.AddWithValue("@XDrawno", If(Dr.IsDBNull(2), "", Dr.GetString(2)))
                            End If
                        End If

                        Dr2 = Cm.ExecuteReader()

                        Dim intCount2 As Integer = 0
                        Dim intDoneStock As Integer = 0
                        Dim intAnyUndoneStock As Integer = 0
                        Dim intAnyDoneStock As Integer = 0
                        Dim intUndoneStock As Integer = 0
                        ' Summarises every PartsData match. intAnyDoneStock and intAnyUndoneStock record whether
                        ' any row has a nonzero value in column 3 or column 4. intDoneStock and
                        ' intUndoneStock keep the last non-null values. A non-numeric value makes CInt
                        ' throw and ends the whole load in the outer Catch.
                        Do While Dr2.Read()
                            If Dr2.IsDBNull(3) Then
                            Else
                                intDoneStock = CInt(Dr2.GetString(3))
                                If intDoneStock <> 0 And intAnyDoneStock = 0 Then
                                    intAnyDoneStock = 1
                                End If
                            End If
                            If Dr2.IsDBNull(4) Then
                            Else
                                intUndoneStock = CInt(Dr2.GetString(4))
                                If intUndoneStock <> 0 And intAnyUndoneStock = 0 Then
                                    intAnyUndoneStock = 1
                                End If
                            End If
                            intCount2 = intCount2 + 1
                        Loop
                        Dr2.Close()
                        ' No match shows "-" twice and exactly one match shows the two numbers.
                        ' Several matches show "有" or "無" per column: for example, two rows with
                        ' column 3 values "0" and "5" set intAnyDoneStock and show "有".
                        If intCount2 = 0 Then
                            Lvuiki.SubItems.Add("-")
                            Lvuiki.SubItems.Add("-")
                        ElseIf intCount2 = 1 Then
                            Lvuiki.SubItems.Add(CStr(intDoneStock))
                            Lvuiki.SubItems.Add(CStr(intUndoneStock))
                        ElseIf intCount2 <> 1 Then
                            If intAnyDoneStock = 1 Then
                                Lvuiki.SubItems.Add("有")
                            Else
                                Lvuiki.SubItems.Add("無")
                            End If
                            If intAnyUndoneStock = 1 Then
                                Lvuiki.SubItems.Add("有")
                            Else
                                Lvuiki.SubItems.Add("無")
                            End If
                        End If
                        If Dr.IsDBNull(5) Then
                            Lvuiki.SubItems.Add("")
                        Else
                            Lvuiki.SubItems.Add(Dr.GetString(5))
                        End If
                        ' Column 8 and the integer column 6 are read unguarded; a null in either
                        ' ends the load in the Catch.
                        Lvuiki.SubItems.Add(Dr.GetString(8))
                        Lvuiki.SubItems.Add((Dr.GetInt32(6).ToString))
                        If Dr.IsDBNull(5) Then
                            Lvuiki.SubItems.Add("")
                        Else
                            ' Column 5's raw text was added just above; this adds a separate
                            ' marker column that shows ● when column 5 holds text and stays empty
                            ' otherwise.
                            If Dr.GetString(5) = vbNullString Then
                                Lvuiki.SubItems.Add("")
                            Else
                                Lvuiki.SubItems.Add("●")
                            End If
                        End If

                        If Dr.IsDBNull(13) Then
                            Lvuiki.SubItems.Add("")
                        Else
                            Lvuiki.SubItems.Add(Dr.GetString(13))
                        End If

                        ' The image lookup repeats the same PartsData query, and it runs only when
                        ' exactly one part matched. The reader above was already closed, so the
                        ' command has to be executed again.
                        If intCount2 = 1 Then

                            If intfrmMain2BCheck = 1 Then
                                If X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "３" Then
                                    Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", Cn)
                                    Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                    Cm.Parameters.AddWithValue("@XDrawno", If(Dr.IsDBNull(2), "", Dr.GetString(2)))
                                ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "２" Then
                                    Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", Cn)
                                    Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                    Cm.Parameters.AddWithValue("@XParts", If(Dr.IsDBNull(1), "", Dr.GetString(1)))
                                ElseIf X_frmMain.ListView1.SelectedItems(0).SubItems(2).Text.Substring(0, 1) = "１" Then
                                    Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", Cn)
                                    Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                    Cm.Parameters.AddWithValue("@XParts", If(Dr.IsDBNull(1), "", Dr.GetString(1)))
                                    Cm.Parameters.AddWithValue("@XDrawno", If(Dr.IsDBNull(2), "", Dr.GetString(2)))
                                End If

                            ElseIf intfrmMain2BCheck = 2 Then

                                If Dr.GetString(8).Substring(0, 1) = "３" Then
                                    Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno", Cn)
                                    Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                    Cm.Parameters.AddWithValue("@XDrawno", If(Dr.IsDBNull(2), "", Dr.GetString(2)))
                                ElseIf Dr.GetString(8).Substring(0, 1) = "２" Then
                                    Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts", Cn)
                                    Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                    Cm.Parameters.AddWithValue("@XParts", If(Dr.IsDBNull(1), "", Dr.GetString(1)))
                                ElseIf Dr.GetString(8).Substring(0, 1) = "１" Then
                                    Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno", Cn)
                                    Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                    Cm.Parameters.AddWithValue("@XParts", If(Dr.IsDBNull(1), "", Dr.GetString(1)))
                                    Cm.Parameters.AddWithValue("@XDrawno", If(Dr.IsDBNull(2), "", Dr.GetString(2)))
                                End If
                            End If

                            Dr2 = Cm.ExecuteReader()

                            Dim intCount3 As Integer = 0
                            ' For each part row, ImageData is searched by company and the part's
                            ' column 5. Every image row found adds one sub-item, so several images
                            ' widen this item by several columns.
                            Do While Dr2.Read()
                                Cm = New SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", Cn)
                                Cm.Parameters.AddWithValue("@XCompany", Dr.GetString(0))
                                Cm.Parameters.AddWithValue("@XName", Dr2.GetString(5))
                                Dim Dr3 As SqlServerCe.SqlCeDataReader
                                Dr3 = Cm.ExecuteReader()
                                Do While Dr3.Read()
                                    If Dr3.IsDBNull(3) Then
                                        Lvuiki.SubItems.Add("")
                                    Else
                                        Lvuiki.SubItems.Add(Dr3.GetString(3))
                                    End If
                                    intCount3 = 1
                                Loop
                                Dr3.Close()

                            Loop
                            Dr2.Close()
                            ' intCount3 guarantees at least one image column, empty when no image
                            ' matched, so items without images keep the same column count as items
                            ' with one image.
                            If intCount3 = 0 Then
                                Lvuiki.SubItems.Add("")
                            End If
                        Else
                            ' With zero or several part matches, the image column is filled with
                            ' an empty placeholder to keep the layout aligned.
                            Lvuiki.SubItems.Add("")
                        End If

                        ' The tooltip repeats column 1, using an empty string when it is null.
                        Lvuiki.ToolTipText = If(Dr.IsDBNull(1), "", Dr.GetString(1))

                        ListView1.Items.Add(Lvuiki)
                    End If
                Loop



                ' The connection is closed before the UI is reset; the Finally block disposes it
                ' again on both success and failure.
                Cn.Close()
                Cn.Dispose()

                ' The reload leaves no item selected, so the picture, text pane and per-item
                ' change and delete menu items are cleared or disabled until the user picks a row.
                PictureBox1.ImageLocation = Nothing
                PictureBox1.Image = Nothing
                画像_.Enabled = False
                RichTextBox1.Text = Nothing
                納期変更UToolStripMenuItem.Enabled = False
                納期変更UToolStripMenuItem1.Enabled = False
                納期削除DToolStripMenuItem.Enabled = False
                納期削除DToolStripMenuItem1.Enabled = False
                ' Printing is offered only when at least one row passed the filter.
                If ListView1.Items.Count <> 0 Then
                    納期印刷PToolStripMenuItem.Enabled = True
                Else
                    納期印刷PToolStripMenuItem.Enabled = False
                End If

                ' The final enabled state of the overdue and due-soon print items is set from the
                ' flags collected over all rows. This overrides the per-row enabling inside the
                ' loop, so it also disables them when no row qualified.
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

                ' The combined print item needs both flags, meaning at least one red row and at
                ' least one yellow row in the current list.
                If intOverdue = 1 And intDueSoon = 1 Then
                    納期印刷納期切れ2日前ToolStripMenuItem.Enabled = True
                Else
                    納期印刷納期切れ2日前ToolStripMenuItem.Enabled = False
                End If

                在庫.Enabled = False
            Catch ex As Exception

                'ファイルが存在しているとき 
                If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                    ' Each failure appends a timestamp line tagged [納期管理11] and the exception
                    ' message to logu.txt in the working directory.
                    TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(DateTime.Now.ToString & "[納期管理11]")
                    TextFile.WriteLine(ex.Message)
                    TextFile.Close()
                Else
                    ' When the log is missing it is created and closed first, then reopened for
                    ' appending, so both branches write the same two lines.
                    TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.Close()
                    TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(DateTime.Now.ToString & "[納期管理11]")
                    TextFile.WriteLine(ex.Message)
                    TextFile.Close()
                End If


                ' The message box is shown after logging, so the error is on disk even if the user
                ' dismisses the dialog.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            Finally
                ' Disposing here covers the failure path, where the Close and Dispose calls in the
                ' Try were skipped.
                Cn.Dispose()
            End Try


            ' The wait cursor is reset whether the load succeeded or was caught, because the Catch
            ' handles every exception before control reaches this line.
            Cursor.Current = Cursors.Arrow
        End If
    End Sub

End Class
