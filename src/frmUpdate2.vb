' Edits one PartsData row picked in X_frmMain2A's list and then refreshes that list. Load copies
' the selected item's columns into the text boxes. 変更_Click checks the input, runs an UPDATE keyed
' by the number shown in Label6, sets intUpdateCheck and closes the form. FormClosed reads that
' flag to decide whether to rebuild X_frmMain2A's ListView from PartsData and ImageData, and on
' every close it resets the EDitData edit-lock row. Each handler's errors are appended to logu.txt
' under a bracketed tag and shown in a message box.
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions

Public Class frmUpdate2

    ''' <summary>
    ''' Log writer shared by the three Catch blocks; each one opens it, writes two lines and closes
    ''' it.
    ''' </summary>
    Dim TextFile As StreamWriter
    ''' <summary>
    ''' Only 変更_Click sets this to 1, and only after its UPDATE succeeds. Closing with 閉じる or the
    ''' window button leaves it at 0, so FormClosed does not reload the list.
    ''' </summary>
    Dim intUpdateCheck As Integer = 0
    ''' <summary>
    ''' Per-row flag, reset before each ImageData lookup, that tells whether an image column was
    ''' already added.
    ''' </summary>
    Dim intImageFound As Integer = 0

    Private Sub frmUpdate2_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Cursor.Current = Cursors.WaitCursor
        Dim sqlcon1 As SqlCeConnection = New SqlCeConnection

        Try

            Dim sqlcmd2 As SqlCeCommand
            Dim sqldtr1 As SqlCeDataReader
            Dim sqldtr2 As SqlCeDataReader
            Dim strDBPath As String
            Dim litem As ListViewItem

            ' A relative path, so it resolves against the process's current directory, not the
            ' executable's folder.
            strDBPath = Path.GetFullPath("./Database1.sdf")

            '変更
            If intUpdateCheck = 1 Then

                ' The sorter is set before the items are cleared and added, so each new item is
                ' placed in order by column 5 (storage location), ascending or descending
                ' according to the combo box text.
                X_frmMain2A.ListView1.ListViewItemSorter = New ListViewItemComparer(5, X_frmMain2A.ToolStripComboBox1.Text)

                X_frmMain2A.ListView1.Items.Clear()
                sqlcon1.ConnectionString = "Data Source=" & strDBPath & ";"
                sqlcon1.Open()

                ' A value of 1 takes the company from X_frmMain's selected item. A value of 2
                ' takes the filters from X_frmMain2B's selected row. Any other value leaves
                ' sqlcmd2 as Nothing, so ExecuteReader below throws and the Catch handles it.
                If intfrmMain2ACheck = 1 Then

                    sqlcmd2 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany ORDER BY XSave", sqlcon1)
                    sqlcmd2.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)

                ElseIf intfrmMain2ACheck = 2 Then

                    ' The first full-width digit of subitem 12 picks the filter. ３ uses company
                    ' and drawing number, ２ uses company and part name, and １ uses all three. For
                    ' example, "２…" gives the XParts query. An empty subitem makes Substring
                    ' throw.
                    If X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "３" Then

                        sqlcmd2 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XDrawno=@XDrawno ORDER BY XSave", sqlcon1)
                        sqlcmd2.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        sqlcmd2.Parameters.AddWithValue("@XDrawno", X_frmMain2B.ListView1.SelectedItems(0).SubItems(3).Text)

                    ElseIf X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "２" Then

                        sqlcmd2 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts ORDER BY XSave", sqlcon1)
                        sqlcmd2.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        sqlcmd2.Parameters.AddWithValue("@XParts", X_frmMain2B.ListView1.SelectedItems(0).SubItems(2).Text)

                    ElseIf X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "１" Then

                        sqlcmd2 = New SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@XCompany AND XParts=@XParts AND XDrawno=@XDrawno ORDER BY XSave", sqlcon1)
                        sqlcmd2.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        sqlcmd2.Parameters.AddWithValue("@XParts", X_frmMain2B.ListView1.SelectedItems(0).SubItems(2).Text)
                        sqlcmd2.Parameters.AddWithValue("@XDrawno", X_frmMain2B.ListView1.SelectedItems(0).SubItems(3).Text)

                    End If

                End If

                ' This reader stays open while the per-row ImageData readers run on the same
                ' connection.
                sqldtr1 = sqlcmd2.ExecuteReader

                ' Each row becomes one item: ordinal 8 is the item text, ordinals 1–7 are subitems
                ' 1–7 with NULL shown as "", then come the image column(s) and the note marker.
                Do While sqldtr1.Read()
                    litem = New ListViewItem
                    ' GetInt32 needs a non-NULL integer here; this value is what Load later puts
                    ' in Label6 as the update key.
                    litem.Text = sqldtr1.GetInt32(8).ToString   'No
                    If sqldtr1.IsDBNull(1) = True Then
                        litem.SubItems.Add("")                  '品名
                    Else
                        litem.SubItems.Add(sqldtr1.GetString(1))
                    End If
                    If sqldtr1.IsDBNull(2) = True Then
                        litem.SubItems.Add("")                  '図番
                    Else
                        litem.SubItems.Add(sqldtr1.GetString(2))
                    End If
                    If sqldtr1.IsDBNull(3) = True Then
                        litem.SubItems.Add("")                  '完個数
                    Else
                        litem.SubItems.Add(sqldtr1.GetString(3))
                    End If
                    If sqldtr1.IsDBNull(4) = True Then
                        litem.SubItems.Add("")                  '未個数
                    Else
                        litem.SubItems.Add(sqldtr1.GetString(4))
                    End If
                    If sqldtr1.IsDBNull(5) = True Then
                        litem.SubItems.Add("")                  '保管場所
                    Else
                        litem.SubItems.Add(sqldtr1.GetString(5))
                    End If
                    If sqldtr1.IsDBNull(6) = True Then
                        litem.SubItems.Add("")                  '作成日
                    Else
                        litem.SubItems.Add(sqldtr1.GetString(6))
                    End If
                    If sqldtr1.IsDBNull(7) = True Then
                        litem.SubItems.Add("")                  '備考
                    Else
                        litem.SubItems.Add(sqldtr1.GetString(7))
                    End If

                    ' Images are matched on company plus storage location (ordinal 5), so rows
                    ' sharing a location show the same image.
                    If intfrmMain2ACheck = 1 Then

                        sqlcmd2 = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", sqlcon1)
                        sqlcmd2.Parameters.AddWithValue("@XCompany", X_frmMain.ListView1.SelectedItems(0).Text)
                        sqlcmd2.Parameters.AddWithValue("@XName", If(sqldtr1.IsDBNull(5), "", sqldtr1.GetString(5)))

                    ElseIf intfrmMain2ACheck = 2 Then

                        sqlcmd2 = New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", sqlcon1)
                        sqlcmd2.Parameters.AddWithValue("@XCompany", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        sqlcmd2.Parameters.AddWithValue("@XName", If(sqldtr1.IsDBNull(5), "", sqldtr1.GetString(5)))

                    End If

                    sqldtr2 = sqlcmd2.ExecuteReader
                    intImageFound = 0

                    ' Every matching ImageData row adds one subitem from its ordinal 3. Two
                    ' matches therefore push the marker column one place to the right.
                    Do While sqldtr2.Read()
                        litem.SubItems.Add(sqldtr2.GetString(3))    '画像
                        intImageFound = 1
                    Loop
                    sqldtr2.Close()

                    ' Adds an empty image column so the marker still lands at subitem 9 when
                    ' nothing matched.
                    If intImageFound = 0 Then
                        litem.SubItems.Add("")
                    End If

                    ' The marker is ● only for a non-empty note: VB's string <> Nothing treats ""
                    ' as equal to Nothing, so "" gives blank and "abc" gives ●.
                    If sqldtr1.IsDBNull(7) = True Then
                        litem.SubItems.Add("")
                    ElseIf sqldtr1.GetString(7) <> Nothing Then
                        litem.SubItems.Add("●")    '備考
                    Else
                        litem.SubItems.Add("")
                    End If

                    ' The tooltip shows the part name, or "" when it is NULL.
                    litem.ToolTipText = If(sqldtr1.IsDBNull(1), "", sqldtr1.GetString(1))
                    X_frmMain2A.ListView1.Items.Add(litem)
                Loop

                sqlcon1.Close()

                ' After the reload no item is selected, so the preview, note pane and edit/delete
                ' menus are reset until the user picks a row again.
                X_frmMain2A.PictureBox1.ImageLocation = Nothing
                X_frmMain2A.PictureBox1.Image = Nothing
                X_frmMain2A.画像.Enabled = False

                X_frmMain2A.RichTextBox1.Text = Nothing

                X_frmMain2A.在庫変更UToolStripMenuItem.Enabled = False
                X_frmMain2A.在庫変更UToolStripMenuItem1.Enabled = False
                X_frmMain2A.在庫削除DToolStripMenuItem.Enabled = False
                X_frmMain2A.在庫削除DToolStripMenuItem1.Enabled = False

                ' Print menus are only switched on here when rows exist; an empty result leaves
                ' them in whatever state they had.
                If X_frmMain2A.ListView1.Items.Count <> 0 Then
                    X_frmMain2A.在庫印刷IToolStripMenuItem3.Enabled = True
                    X_frmMain2A.在庫印刷保管場所無PToolStripMenuItem.Enabled = True
                End If

            End If

            ' This runs on every close, changed or not, and clears the shared edit lock row (XNo
            ' '1'). When the refresh throws, the Catch clears it instead.
            sqlcon1.ConnectionString = "Data Source=" & strDBPath & ";"
            ' Reuses the connection object closed above, or opens it for the first time when
            ' nothing was changed.
            sqlcon1.Open()

            '編集チェック
            sqlcmd2 = New SqlCeCommand("UPDATE EDitData SET XEditCheck='0',XPcName='' WHERE XNo='1'", sqlcon1)
            sqlcmd2.ExecuteNonQuery()

            sqlcon1.Close()
            sqlcon1.Dispose()

        Catch ex As Exception
            ' A missing log file is first created empty, so both branches append the same
            ' timestamp line, the tag 在庫変更1 and the message.
            If File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[在庫変更1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[在庫変更1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            sqlcon1.Close()
            ReleaseEditLock()
        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Fills the edit fields from the item selected in X_frmMain2A.
    ''' </summary>
    Private Sub frmUpdate2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        ' Screens 1680 pixels wide or wider get a 14-point font; for example, 1920 gets 14 and
        ' 1600 keeps the designer font.
        If Screen.PrimaryScreen.Bounds.Width >= 1680 Then
            Me.Font = New Font(Me.Font.Name, 14)
        End If

        Try
            ' The item text (the No column) goes to Label6, and 変更_Click converts it with CInt as
            ' the XAutono key. Subitem 6, the date, is skipped because the update stamps a new
            ' one. If nothing is selected, SelectedItems(0) throws, the error is logged as 在庫変更2
            ' and the form opens with empty fields.
            Label6.Text = X_frmMain2A.ListView1.SelectedItems(0).Text
            Me.TextBox1.Text = X_frmMain2A.ListView1.SelectedItems(0).SubItems(1).Text
            Me.TextBox2.Text = X_frmMain2A.ListView1.SelectedItems(0).SubItems(2).Text
            Me.TextBox3.Text = X_frmMain2A.ListView1.SelectedItems(0).SubItems(3).Text
            Me.TextBox4.Text = X_frmMain2A.ListView1.SelectedItems(0).SubItems(4).Text
            Me.TextBox5.Text = X_frmMain2A.ListView1.SelectedItems(0).SubItems(5).Text
            Me.RichTextBox1.Text = X_frmMain2A.ListView1.SelectedItems(0).SubItems(7).Text
        Catch ex As Exception
            If File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[在庫変更2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[在庫変更2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Sets the shared frmDentaku globals before the modal dialog opens: form name "frmUpdate2", 1
    ''' for TextBox3 (2 for TextBox4 below), and this instance in X_frmUpdate2.
    ''' </summary>
    Private Sub TextBox3_DoubleClick(sender As Object, e As System.EventArgs) Handles TextBox3.DoubleClick

        Dim frmDentaku As New frmDentaku

        strDentaku1Check = "frmUpdate2"
        intDentaku2Check = 1
        X_frmUpdate2 = Me
        frmDentaku.ShowDialog()
        ' ShowDialog does not dispose the form on close, so it is disposed here after it returns.
        frmDentaku.Dispose()

    End Sub

    Private Sub TextBox4_DoubleClick(sender As Object, e As System.EventArgs) Handles TextBox4.DoubleClick

        Dim frmDentaku As New frmDentaku

        strDentaku1Check = "frmUpdate2"
        intDentaku2Check = 2
        X_frmUpdate2 = Me
        frmDentaku.ShowDialog()
        frmDentaku.Dispose()

    End Sub

    ''' <summary>
    ''' Enter moves focus to the next tab stop, wrapping at the end. Handled keeps the Enter
    ''' character out of the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox3.Validating

        ' Matches any run of characters other than digits and '+'. For example, "12+3" passes,
        ' while "1-2" or "3.5" clears the box. e.Cancel is not set, so focus still moves on. An
        ' empty box passes here and is caught by 変更_Click.
        If Regex.IsMatch(TextBox3.Text, "[^0-9+]+") Then
            TextBox3.Text = ""
            MsgBox("数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If

    End Sub

    Private Sub TextBox4_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

        If Regex.IsMatch(TextBox4.Text, "[^0-9+]+") Then
            TextBox4.Text = ""
            MsgBox("数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If

    End Sub

    Private Sub 変更_Click(sender As System.Object, e As System.EventArgs) Handles 変更.Click

        ' Trim = Nothing is true for empty or whitespace-only text, so any of the five boxes being
        ' blank stops the save. The note is optional.
        If TextBox1.Text.Trim = Nothing Or TextBox2.Text.Trim = Nothing Or TextBox3.Text.Trim = Nothing Or TextBox4.Text.Trim = Nothing Or TextBox5.Text.Trim = Nothing Then
            MsgBox("品名、図番、完個数、未個数、保管場所のいずれかが未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Try
            Dim sqlcmd1 As SqlCeCommand
            ' This connection is declared inside the Try, so the Catch cannot close it; a failure
            ' after Open leaves it to the garbage collector.
            Dim sqlcon1 As SqlCeConnection = New SqlCeConnection

            sqlcon1.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlcon1.Open()
            ' Counts are stored as trimmed text. XDate is replaced with the current time formatted
            ' by CStr in the current culture, the same text that the comparer's Date.Parse later
            ' reads in column 6.
            sqlcmd1 = New SqlCeCommand("UPDATE PartsData SET XParts=@XParts,XDrawno=@XDrawno,XNumber1=@XNumber1,XNumber2=@XNumber2,XSave=@XSave,XDate=@XDate,XNote=@XNote WHERE XAutono=@XAutono", sqlcon1)
            sqlcmd1.Parameters.AddWithValue("@XParts", Me.TextBox1.Text.Trim)
            sqlcmd1.Parameters.AddWithValue("@XDrawno", Me.TextBox2.Text.Trim)
            sqlcmd1.Parameters.AddWithValue("@XNumber1", Me.TextBox3.Text.Trim)
            sqlcmd1.Parameters.AddWithValue("@XNumber2", Me.TextBox4.Text.Trim)
            sqlcmd1.Parameters.AddWithValue("@XSave", Me.TextBox5.Text.Trim)
            sqlcmd1.Parameters.AddWithValue("@XDate", CStr(Date.Now))
            sqlcmd1.Parameters.AddWithValue("@XNote", Me.RichTextBox1.Text)
            ' CInt throws on non-numeric label text. The error is then logged as 在庫変更3 and the
            ' form stays open with the edits intact.
            sqlcmd1.Parameters.AddWithValue("@XAutono", CInt(Me.Label6.Text))
            sqlcmd1.ExecuteNonQuery()
            sqlcon1.Close()
            sqlcon1.Dispose()

            ' Set after the write succeeds and before Close, because Close raises FormClosed,
            ' which reads the flag.
            intUpdateCheck = 1

            ' Set only when the list came from X_frmMain2B (mode 2).
            If intfrmMain2ACheck = 2 Then
                intfrmMain2AInsetCheck = 1
            End If

            Me.Close()
        Catch ex As Exception
            If File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[在庫変更3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[在庫変更3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub 閉じる_Click(sender As System.Object, e As System.EventArgs) Handles 閉じる.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Sorts X_frmMain2A's ListView items by one column: dates for column 6, numbers for column 0,
    ''' text for columns 1–5, 7 and 8.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer

        Private _column As Integer
        Private _order As SortOrder

        ''' <summary>
        ''' Only the exact text "昇順" gives ascending order; any other text, including "", gives
        ''' descending.
        ''' </summary>
        Public Sub New(ByVal col As Integer, strChecked As String)
            _column = col

            If strChecked = "昇順" Then
                _order = SortOrder.Ascending
            Else
                _order = SortOrder.Descending
            End If

        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim result As Integer = 0
            Dim itemx As ListViewItem = CType(x, ListViewItem)
            Dim itemy As ListViewItem = CType(y, ListViewItem)

            ' Any column not listed, such as 9, leaves result at 0, so every pair compares equal.
            If _column = 6 Then
                result = Date.Compare(Date.Parse(itemx.SubItems(_column).Text), Date.Parse(itemy.SubItems(_column).Text))
            ElseIf _column = 1 Or _column = 2 Or _column = 3 Or _column = 4 Or _column = 5 Or _column = 7 Or _column = 8 Then
                result = String.Compare(itemx.SubItems(_column).Text, itemy.SubItems(_column).Text)
            ElseIf _column = 0 Then
                ' Compares the numbers, not the text. For example, "3" vs "10" gives 3 − 10 = −7,
                ' so 3 sorts first when ascending, whereas a text comparison would put "10" first.
                result = Integer.Parse(itemx.SubItems(_column).Text) - Integer.Parse(itemy.SubItems(_column).Text)
            End If

            ' Descending order negates the result: −7 becomes 7, reversing the pair.
            If _order = SortOrder.Descending Then
                result = -result
            ElseIf _order = SortOrder.None Then
                result = 0
            End If

            Return result

        End Function

    End Class

End Class
