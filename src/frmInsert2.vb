' Lets the user enter one parts record and insert it into the PartsData table of the SQL Server
' Compact file Database1.sdf. The company comes from whichever main list opened the form, as
' chosen by the shared intfrmMain2ACheck. A successful save sets intInsertCheck and closes the
' form. The FormClosed handler then rebuilds X_frmMain2A's list from the database, joining each
' row to its ImageData match, and each close ends by releasing the shared edit lock, either
' directly or through ReleaseEditLock in the Catch. The nested ListViewItemComparer orders that
' list, and errors are appended to logu.txt and shown in a message box.
Imports System.Data.SqlServerCe
Imports System.IO

Public Class frmInsert2
    ''' <summary>
    ''' Sorts ListView items by one column, choosing the comparison by column index: 6 by date, 0 by
    ''' integer value, and 1 to 5 and 7 to 8 as text. Any other index compares equal.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' Index of the list column that every Compare call reads from both items.
        ''' </summary>
        Private _column As Integer
        Private _order As SortOrder
        ''' <summary>
        ''' Only the exact text "昇順" gives ascending order; any other text, including an empty combo
        ''' box, gives descending.
        ''' </summary>
        Public Sub New(ByVal col As Integer, ByVal strChecked As String)
            _column = col
            If strChecked = "昇順" Then
                _order = SortOrder.Ascending
            Else
                _order = SortOrder.Descending
            End If
        End Sub

        ''' <summary>
        ''' Returns a negative, zero or positive value as x sorts before, with or after y. Example:
        ''' column 0 texts "12" and "7" give 12 - 7 = 5, so x sorts after y when ascending and, once
        ''' negated, before it when descending.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer = 0
            Dim itemx As ListViewItem = DirectCast(x, ListViewItem)
            Dim itemy As ListViewItem = DirectCast(y, ListViewItem)

            ' Column 6 holds text that Date.Parse accepts in the current culture, or "" for a
            ' NULL date, which sorts as the earliest. Column 0 must hold integer text; the reload
            ' fills it from GetInt32(8).
            If _column = 6 Then
                result = Date.Compare(If(itemx.SubItems(_column).Text = "", Date.MinValue, Date.Parse(itemx.SubItems(_column).Text)),
                    If(itemy.SubItems(_column).Text = "", Date.MinValue, Date.Parse(itemy.SubItems(_column).Text)))

            ElseIf _column = 1 Or _column = 2 Or _column = 3 Or _column = 4 Or _column = 5 Or _column = 7 Or _column = 8 Then

                ' String.Compare with no options compares by the current culture and is
                ' case-sensitive; an empty cell sorts before any text.
                result = [String].Compare(itemx.SubItems(_column).Text, itemy.SubItems(_column).Text)

            ElseIf _column = 0 Then

                result = Integer.Parse(itemx.SubItems(_column).Text) - Integer.Parse(itemy.SubItems(_column).Text)

            End If
            ' Negating the sign lets one comparison serve both directions.
            If _order = SortOrder.Descending Then
                result = -result
            ElseIf _order = SortOrder.None Then
                result = 0
            End If
            Return result
        End Function
    End Class
    ''' <summary>
    ''' Writer shared by both Catch blocks to write logu.txt; each use closes it before leaving the
    ''' block.
    ''' </summary>
    Dim TextFile As StreamWriter
    ''' <summary>
    ''' Set to 1 only after 登録_Click inserts a row; FormClosed reloads the main list only when it is
    ''' 1.
    ''' </summary>
    Dim intInsertCheck As Integer = 0
    ''' <summary>
    ''' Per-row flag in the reload: it becomes 1 once any ImageData row matched, so a single empty
    ''' cell is added only when none did.
    ''' </summary>
    Dim intImageFound As Integer = 0

    ''' <summary>
    ''' Runs on every close, whether through 登録, 閉じる or the window frame. When a row was inserted,
    ''' it refills X_frmMain2A.ListView1 with the company's PartsData rows, then clears the edit
    ''' lock row in EDitData.
    ''' </summary>
    Private Sub frmInsert2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Cursor.Current = Cursors.WaitCursor
        Dim myConnection As New SqlCeConnection
        Try
            Dim cmd As SqlCeCommand

            Dim strDBPath As String

            Dim reader As SqlCeDataReader
            Dim reader2 As SqlCeDataReader

            Dim Item1 As ListViewItem

            ' The relative path resolves against the process's current directory.
            strDBPath = System.IO.Path.GetFullPath("./Database1.sdf")

            If intInsertCheck = 1 Then

                ' The sorter is set before the items are added, so the ListView places each item
                ' by column 5 as it is inserted, in the direction shown in the toolbar combo box.
                X_frmMain2A.ListView1.ListViewItemSorter = New ListViewItemComparer(5, X_frmMain2A.ToolStripComboBox1.Text)

                'リストを全て解除
                X_frmMain2A.ListView1.Items.Clear()

                myConnection.ConnectionString = "Data Source=" & strDBPath & ";"

                myConnection.Open()

                ' The filter depends on which main form opened this one: mode 1 takes the company
                ' from the selected row of X_frmMain, and mode 2 takes it from the selected row of
                ' X_frmMain2B.
                If intfrmMain2ACheck = 1 Then

                    cmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany" _
                                           & " ORDER BY XSave", myConnection)
                    cmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)

                ElseIf intfrmMain2ACheck = 2 Then

                    ' In mode 2 the first character of column 12 of the selected row picks the
                    ' extra filter: full-width "３" adds XDrawno, "２" adds XParts, and "１" adds
                    ' both.
                    If X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "３" Then

                        cmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany" _
                                               & " AND XDrawno=@XDrawno" _
                                               & " ORDER BY XSave", myConnection)
                        cmd.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        cmd.Parameters.AddWithValue("@XDrawno", X_frmMain2B.ListView1.SelectedItems(0).SubItems(3).Text)

                    ElseIf X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "２" Then

                        cmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany" _
                                               & " AND XParts=@XParts" _
                                               & " ORDER BY XSave", myConnection)
                        cmd.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        cmd.Parameters.AddWithValue("@XParts", X_frmMain2B.ListView1.SelectedItems(0).SubItems(2).Text)

                    ElseIf X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "１" Then

                        cmd = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany" _
                                               & " AND XParts=@XParts" _
                                               & " AND XDrawno=@XDrawno" _
                                               & " ORDER BY XSave", myConnection)
                        cmd.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        cmd.Parameters.AddWithValue("@XParts", X_frmMain2B.ListView1.SelectedItems(0).SubItems(2).Text)
                        cmd.Parameters.AddWithValue("@XDrawno", X_frmMain2B.ListView1.SelectedItems(0).SubItems(3).Text)

                    End If
                End If



                ' The SQL orders rows by XSave, but the sorter set above still decides where each
                ' item lands in the list.
                reader = cmd.ExecuteReader

                While reader.Read()

                    Item1 = New ListViewItem ' ListViewItem オブジェクトの生成
                    ' Reader column 8 becomes list column 0, the column the comparer parses as an
                    ' integer.
                    Item1.Text = reader.GetInt32(8).ToString  ' 先頭列を設定

                    ' ２列目以降の設定
                    If reader.IsDBNull(1) = True Then
                        ' Reader columns 1 to 7 map one-to-one onto list columns 1 to 7, each NULL
                        ' shown as an empty string, which keeps the indices the comparer relies
                        ' on.
                        Item1.SubItems.Add("")
                    Else
                        Item1.SubItems.Add(reader.GetString(1))
                    End If

                    If reader.IsDBNull(2) = True Then
                        Item1.SubItems.Add("")
                    Else
                        Item1.SubItems.Add(reader.GetString(2))
                    End If

                    If reader.IsDBNull(3) = True Then
                        Item1.SubItems.Add("")
                    Else
                        Item1.SubItems.Add(reader.GetString(3))
                    End If

                    If reader.IsDBNull(4) = True Then
                        Item1.SubItems.Add("")
                    Else
                        Item1.SubItems.Add(reader.GetString(4))
                    End If

                    If reader.IsDBNull(5) = True Then
                        Item1.SubItems.Add("")
                    Else
                        Item1.SubItems.Add(reader.GetString(5))
                    End If

                    ' This value becomes list column 6, the one the comparer parses as a date.
                    If reader.IsDBNull(6) = True Then
                        Item1.SubItems.Add("")
                    Else
                        Item1.SubItems.Add(reader.GetString(6))
                    End If


                    If reader.IsDBNull(7) = True Then
                        Item1.SubItems.Add("")
                    Else
                        Item1.SubItems.Add(reader.GetString(7))
                    End If

                    '画像データの読込
                    If intfrmMain2ACheck = 1 Then

                        ' The reused cmd looks up images by the same company and by this row's
                        ' column 5 value as XName; the outer reader stays open while this second
                        ' reader runs on the same connection.
                        cmd = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany" _
                                               & " AND XName=@XName", myConnection)
                        cmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                        cmd.Parameters.AddWithValue("@XName", If(reader.IsDBNull(5), "", reader.GetString(5)))

                    ElseIf intfrmMain2ACheck = 2 Then

                        cmd = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany" _
                                               & " AND XName=@XName", myConnection)
                        cmd.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        cmd.Parameters.AddWithValue("@XName", If(reader.IsDBNull(5), "", reader.GetString(5)))

                    End If

                    reader2 = cmd.ExecuteReader()

                    intImageFound = 0

                    ' Each matching ImageData row adds one cell holding its column 3 text, so with
                    ' exactly one match that text lands in list column 8.
                    While reader2.Read()

                        Item1.SubItems.Add(reader2.GetString(3))

                        intImageFound = 1

                    End While
                    reader2.Close()

                    ' With no match, one empty cell still goes in, so the marker below keeps its
                    ' column.
                    If intImageFound = 0 Then

                        Item1.SubItems.Add("")

                    End If

                    ' Marker cell: "●" when column 7 holds non-empty text, empty when it is NULL
                    ' or empty. In a VB string comparison, vbNullString equals "", so an empty
                    ' string gets no marker.
                    If reader.IsDBNull(7) = True Then

                        Item1.SubItems.Add("")

                    Else

                        If reader.GetString(7) <> vbNullString Then
                            Item1.SubItems.Add("●")
                        Else
                            Item1.SubItems.Add("")
                        End If

                    End If

                    ' The tooltip repeats reader column 1, empty when NULL.
                    Item1.ToolTipText = If(reader.IsDBNull(1), "", reader.GetString(1))

                    ' ListView 要素にアイテムの追加
                    X_frmMain2A.ListView1.Items.Add(Item1)

                End While


                ' Closed here and opened again below for the lock update, which runs whether or
                ' not a reload happened.
                myConnection.Close()


                ' Clears the main form's picture, note text and per-item menu commands, since the
                ' cleared list has no selected item.
                X_frmMain2A.PictureBox1.ImageLocation = vbNullString
                X_frmMain2A.PictureBox1.Image = Nothing

                X_frmMain2A.画像.Enabled = False

                X_frmMain2A.RichTextBox1.Text = vbNullString

                X_frmMain2A.在庫変更UToolStripMenuItem.Enabled = False
                X_frmMain2A.在庫変更UToolStripMenuItem1.Enabled = False

                X_frmMain2A.在庫削除DToolStripMenuItem.Enabled = False
                X_frmMain2A.在庫削除DToolStripMenuItem1.Enabled = False


                ' The print commands are enabled only when the reload produced rows; nothing here
                ' disables them.
                If X_frmMain2A.ListView1.Items.Count <> 0 Then

                    X_frmMain2A.在庫印刷IToolStripMenuItem3.Enabled = True

                    X_frmMain2A.在庫印刷保管場所無PToolStripMenuItem.Enabled = True

                End If

            End If

            'データベース接続
            myConnection.ConnectionString = "Data Source=" & strDBPath & ";"
            'データベース接続
            myConnection.Open()

            ' Releases the shared edit lock held in row XNo='1'. When the reload throws, the Catch
            ' releases it instead.
            cmd = New SqlCeCommand("UPDATE EDitData SET XEditCheck='0',XPcName='' WHERE XNo='1'", myConnection)
            ' When no row was inserted, this UPDATE is the only database work done on close.
            cmd.ExecuteNonQuery()
            'データベース切断
            myConnection.Close()
            myConnection.Dispose()


        Catch ex As Exception

            ' Each log entry is a timestamp with the tag [在庫登録1] followed by the exception
            ' message, appended to logu.txt in the current directory.
            If File.Exists(IO.Path.GetFullPath("./logu.txt")) Then

                TextFile = File.AppendText(IO.Path.GetFullPath("./logu.txt"))

                TextFile.WriteLine(DateTime.Now.ToString & "[在庫登録1]")
                TextFile.WriteLine(ex.Message)

                TextFile.Close()

            Else

                ' CreateText makes the missing file and is closed at once, so the entry is then
                ' written through the same AppendText path as an existing file.
                TextFile = File.CreateText(IO.Path.GetFullPath("./logu.txt"))

                TextFile.Close()

                TextFile = File.AppendText(IO.Path.GetFullPath("./logu.txt"))

                TextFile.WriteLine(DateTime.Now.ToString & "[在庫登録1]")
                TextFile.WriteLine(ex.Message)

                TextFile.Close()

            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            myConnection.Close()
            ' Attempts the lock release that the Try may not have reached, so a failure during the
            ' reload does not leave the row marked as in use.
            ReleaseEditLock()

        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub frmInsert2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor

        ' On a screen 1680 pixels wide or wider, the form font becomes 14 pt in the same face.
        If Screen.PrimaryScreen.Bounds.Width >= 1680 Then

            Me.Font = New Font(Me.Font.Name, 14)

        End If

        Cursor.Current = Cursors.Arrow
    End Sub

    '電卓
    Private Sub TextBox3_DoubleClick(sender As Object, e As EventArgs) Handles TextBox3.DoubleClick

        ' Sets the shared values strDentaku1Check and intDentaku2Check = 1 (TextBox3), and
        ' X_frmInsert2 = Me, before ShowDialog, so they are in place while the modal frmDentaku
        ' runs.
        Dim frmDentaku As New frmDentaku

        strDentaku1Check = "frmInsert2"
        intDentaku2Check = 1

        'オブジェクトに追加
        X_frmInsert2 = Me

        frmDentaku.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmDentaku.Dispose()
    End Sub

    '電卓
    Private Sub TextBox4_DoubleClick(sender As Object, e As EventArgs) Handles TextBox4.DoubleClick

        ' Same as the TextBox3 handler, but intDentaku2Check = 2 marks TextBox4.
        Dim frmDentaku As New frmDentaku

        strDentaku1Check = "frmInsert2"
        intDentaku2Check = 2

        'オブジェクトに追加
        X_frmInsert2 = Me

        frmDentaku.ShowDialog()
        frmDentaku.Dispose()
    End Sub

    'テキストボックスにて、エンターキー押下時の処理
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        ' Enter moves focus forward to the next tab stop, wrapping at the end, and Handled keeps
        ' the key from reaching the text box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    'テキストボックスにて、エンターキー押下時の処理
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        ' Same Enter handling as TextBox1.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    'テキストボックスにて、エンターキー押下時の処理
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    'テキストボックスにて、エンターキー押下時の処理
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    'テキストボックスにて、エンターキー押下時の処理
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    'テキストボックスにて、エンターキー押下時の処理
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox3.Validating

        ' The pattern matches any run of characters other than digits and '+': "12+3" passes,
        ' while "12a" or "-5" clears the box, and an empty box passes. e.Cancel is never set, so
        ' focus still moves on after the warning.
        If System.Text.RegularExpressions.Regex.IsMatch(Me.TextBox3.Text, "[^0-9+]+") Then
            Me.TextBox3.Text = ""

            MsgBox("数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")

        End If

    End Sub

    Private Sub TextBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

        ' Same rule and reaction as TextBox3.
        If System.Text.RegularExpressions.Regex.IsMatch(Me.TextBox4.Text, "[^0-9+]+") Then
            Me.TextBox4.Text = ""

            MsgBox("数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")

        End If

    End Sub

    Private Sub 登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登録.Click
        ' Trim = Nothing is true for an empty or all-space box, because VB compares Nothing as an
        ' empty string. For example, "  " trims to "" and stops the save. RichTextBox1 may stay
        ' empty.
        If TextBox1.Text.Trim = Nothing Or TextBox2.Text.Trim = Nothing Or TextBox3.Text.Trim = Nothing Or TextBox4.Text.Trim = Nothing Or TextBox5.Text.Trim = Nothing Then
            MsgBox("品名、図番、完個数、未個数、保管場所のいずれかが未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim myConnection As New SqlCeConnection

        Try
            Dim cmd As SqlCeCommand

            'データベース接続
            myConnection.ConnectionString = "Data Source=" & System.IO.Path.GetFullPath("./Database1.sdf") & ";"
            'データベース接続
            myConnection.Open()

            ' The company comes from the same source the reload uses for this mode, so the new row
            ' matches that later query's XCompany filter.
            If intfrmMain2ACheck = 1 Then

                cmd = New SqlCeCommand("INSERT INTO PartsData(XCompany,XParts,XDrawno,XNumber1,XNumber2,XSave,XDate,XNote)" _
                                       & " VALUES(@XCompany,@XParts,@XDrawno,@XNumber1,@XNumber2,@XSave,@XDate,@XNote)", myConnection)
                cmd.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                cmd.Parameters.AddWithValue("@XParts", TextBox1.Text.Trim)
                cmd.Parameters.AddWithValue("@XDrawno", TextBox2.Text.Trim)
                ' Counts are stored as the trimmed text that passed the digits-and-plus check.
                cmd.Parameters.AddWithValue("@XNumber1", TextBox3.Text.Trim)
                cmd.Parameters.AddWithValue("@XNumber2", TextBox4.Text.Trim)
                cmd.Parameters.AddWithValue("@XSave", TextBox5.Text.Trim)
                ' XDate stores the current time as text formatted by the current culture.
                cmd.Parameters.AddWithValue("@XDate", CStr(Date.Now))
                cmd.Parameters.AddWithValue("@XNote", RichTextBox1.Text)

            ElseIf intfrmMain2ACheck = 2 Then

                cmd = New SqlCeCommand("INSERT INTO PartsData(XCompany,XParts,XDrawno,XNumber1,XNumber2,XSave,XDate,XNote)" _
                       & " VALUES(@XCompany,@XParts,@XDrawno,@XNumber1,@XNumber2,@XSave,@XDate,@XNote)", myConnection)
                cmd.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                cmd.Parameters.AddWithValue("@XParts", TextBox1.Text.Trim)
                cmd.Parameters.AddWithValue("@XDrawno", TextBox2.Text.Trim)
                cmd.Parameters.AddWithValue("@XNumber1", TextBox3.Text.Trim)
                cmd.Parameters.AddWithValue("@XNumber2", TextBox4.Text.Trim)
                cmd.Parameters.AddWithValue("@XSave", TextBox5.Text.Trim)
                cmd.Parameters.AddWithValue("@XDate", CStr(Date.Now))
                cmd.Parameters.AddWithValue("@XNote", RichTextBox1.Text)

            End If



            'データベース追加文を実行
            cmd.ExecuteNonQuery()

            'データベース切断
            myConnection.Close()
            myConnection.Dispose()

            ' Must be set before Me.Close, because FormClosed runs during that call and reloads
            ' the list only when this is 1.
            intInsertCheck = 1

            If intfrmMain2ACheck = 2 Then

                ' In mode 2 the shared intfrmMain2AInsetCheck is also set to 1 on success.
                intfrmMain2AInsetCheck = 1

            End If

            ' Closing runs FormClosed, which reloads the list and releases the edit lock.
            Me.Close()

        Catch ex As Exception

            ' Same logging as in FormClosed, tagged [在庫登録2].
            If File.Exists(IO.Path.GetFullPath("./logu.txt")) Then

                TextFile = File.AppendText(IO.Path.GetFullPath("./logu.txt"))

                TextFile.WriteLine(DateTime.Now.ToString & "[在庫登録2]")
                TextFile.WriteLine(ex.Message)

                TextFile.Close()

            Else

                TextFile = File.CreateText(IO.Path.GetFullPath("./logu.txt"))

                TextFile.Close()

                TextFile = File.AppendText(IO.Path.GetFullPath("./logu.txt"))

                TextFile.WriteLine(DateTime.Now.ToString & "[在庫登録2]")
                TextFile.WriteLine(ex.Message)

                TextFile.Close()

            End If

            ' On failure the form stays open with the entered values intact, so the save can be
            ' tried again.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            myConnection.Close()

        End Try

        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Closing without saving leaves intInsertCheck at 0, so FormClosed skips the reload and only
    ''' releases the edit lock.
    ''' </summary>
    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()

    End Sub
End Class
