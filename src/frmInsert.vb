' Registers a new company row in the CompanyData table of the SQL Server Compact file
' Database1.sdf, which is resolved against the current working directory. The user fills the text
' boxes and can fill the address from a postal-code lookup. 登録 then inserts the row, sets
' intInsertCheck and closes the form. Closing reloads X_frmMain.ListView1 only when that flag is
' set, and then resets the EDitData row. Every handler that can fail appends a timestamp, a
' bracketed tag and the exception message to logu.txt, then shows the message in a box.
Imports System.IO

Public Class frmInsert

    '***グローバル空間
    Private TextFile As StreamWriter  'ファイル出力変数
    ''' <summary>
    ''' Set to 1 only after the insert in 登録_Click succeeds. FormClosed reads it to decide whether
    ''' the main list must be rebuilt, so closing with 閉じる or the window button leaves it at 0.
    ''' </summary>
    Dim intInsertCheck As Integer = 0

    ''' <summary>
    ''' Runs on every close, whether it comes from 登録 or 閉じる. One connection object is reused: it is
    ''' closed after the list reload and then opened again for the EDitData update. Both steps share
    ''' one Try, so if the reload throws, the update is skipped and only the log entry is written.
    ''' </summary>
    Private Sub frmInsert_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim sqlConn As System.Data.SqlServerCe.SqlCeConnection = New System.Data.SqlServerCe.SqlCeConnection()

        Try
            Dim sqlCom As System.Data.SqlServerCe.SqlCeCommand
            Dim sqlData As System.Data.SqlServerCe.SqlCeDataReader
            Dim strDBPath As String = System.IO.Path.GetFullPath("./Database1.sdf")
            ' The sorter is attached before the items are cleared and added. Each Add is then
            ' placed in order by column 10, in the direction named by the text of
            ' ToolStripComboBox1.
            If intInsertCheck = 1 Then
                X_frmMain.ListView1.ListViewItemSorter = New ListViewItemComparer(10, X_frmMain.ToolStripComboBox1.Text)
                X_frmMain.ListView1.Items.Clear()
                sqlConn.ConnectionString = _
                "Data Source=" & strDBPath & ";"
                sqlConn.Open()
                ' The reader maps columns by position. Columns 0, 2 and 10 are read as strings,
                ' and column 1 is read as an integer and shown as text. Columns 3 to 9 may be NULL
                ' and become empty subitems, so every item has the same 11 subitems that the
                ' comparer indexes.
                sqlCom = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM CompanyData ORDER BY XCompanyS", sqlConn)
                sqlData = sqlCom.ExecuteReader()
                Dim intRecordCount As Integer = 0
                While sqlData.Read()
                    Dim objLstView As New ListViewItem
                    objLstView.Text = sqlData.GetString(0)
                    objLstView.SubItems.Add(sqlData.GetInt32(1).ToString)
                    objLstView.SubItems.Add(sqlData.GetString(2))
                    If sqlData.IsDBNull(3) Then
                        objLstView.SubItems.Add("")
                    Else
                        objLstView.SubItems.Add(sqlData.GetString(3))
                    End If
                    If sqlData.IsDBNull(4) Then
                        objLstView.SubItems.Add("")
                    Else
                        objLstView.SubItems.Add(sqlData.GetString(4))
                    End If
                    If sqlData.IsDBNull(5) Then
                        objLstView.SubItems.Add("")
                    Else
                        objLstView.SubItems.Add(sqlData.GetString(5))
                    End If
                    If sqlData.IsDBNull(6) Then
                        objLstView.SubItems.Add("")
                    Else
                        objLstView.SubItems.Add(sqlData.GetString(6))
                    End If
                    If sqlData.IsDBNull(7) Then
                        objLstView.SubItems.Add("")
                    Else
                        objLstView.SubItems.Add(sqlData.GetString(7))
                    End If
                    If sqlData.IsDBNull(8) Then
                        objLstView.SubItems.Add("")
                    Else
                        objLstView.SubItems.Add(sqlData.GetString(8))
                    End If
                    If sqlData.IsDBNull(9) Then
                        objLstView.SubItems.Add("")
                    Else
                        objLstView.SubItems.Add(sqlData.GetString(9))
                    End If
                    objLstView.SubItems.Add(sqlData.GetString(10))
                    objLstView.ToolTipText = sqlData.GetString(0)
                    X_frmMain.ListView1.Items.Add(objLstView)
                    intRecordCount = intRecordCount + 1
                End While
                sqlConn.Close()

                ' The count of rows read becomes the label text through an implicit
                ' Integer-to-String conversion.
                X_frmMain.Label2.Text = intRecordCount
                ' The list was just rebuilt with nothing selected, so the change, delete, 納期個別 and
                ' 在庫 commands are disabled. The detail labels and the group box caption are
                ' blanked until a new selection fills them.
                X_frmMain.会社変更UToolStripMenuItem.Enabled = False
                X_frmMain.会社変更UToolStripMenuItem1.Enabled = False
                X_frmMain.会社削除DToolStripMenuItem.Enabled = False
                X_frmMain.会社削除DToolStripMenuItem1.Enabled = False
                X_frmMain.納期個別.Enabled = False
                X_frmMain.在庫.Enabled = False
                X_frmMain.GroupBox1.Text = Nothing
                X_frmMain.Label9.Text = Nothing
                X_frmMain.Label10.Text = Nothing
                X_frmMain.Label11.Text = Nothing
                X_frmMain.Label12.Text = Nothing
                X_frmMain.Label13.Text = Nothing
                X_frmMain.Label14.Text = Nothing
                X_frmMain.Label15.Text = Nothing
            End If

            sqlConn.ConnectionString = _
            "Data Source=" & strDBPath & ";"
            sqlConn.Open()
            ' Always clears XEditCheck and XPcName on the row with XNo '1', whether or not a
            ' company was inserted.
            sqlCom = New System.Data.SqlServerCe.SqlCeCommand("UPDATE EDitData SET XEditCheck='0',XPcName='' WHERE XNo='1'", sqlConn)
            sqlCom.ExecuteNonQuery()
            sqlConn.Close()
            sqlConn.Dispose()

        Catch ex As Exception
            '例外が発生した時の処理
            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then

                'ファイルが存在している時の処理

                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                '現在の時刻を書き込む
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[会社登録1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            Else

                'ファイルが存在していない時の処理

                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                '現在の時刻を書き込む
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[会社登録1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            sqlConn.Close()
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        ' Set after the Try block, so it is set even when the reload or the update failed.
        intBackupTimerCheck = 1  ' バックアップタイマーをスタート。
    End Sub
    Private Sub frmInsert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' On a primary screen at least 1680 pixels wide, the form font becomes 14 point under the
        ' same font name, and child controls that inherit the font follow it.
        If (Screen.PrimaryScreen.Bounds.Width >= 1680) Then
            Me.Font = New Font(Me.Font.Name, 14) ' フォントサイズ 14ptに設定
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
    End Sub

    ''' <summary>
    ''' KeyDown fires before the typed character reaches the text, so this sees the old length. The
    ''' KeyUp handler below repeats the check on the updated text, which keeps 住所入力 enabled only
    ''' while TextBox2 is not empty.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If TextBox2.Text.Length = 0 Then
            住所入力.Enabled = False
        Else
            住所入力.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next tab-stop control, searching nested containers and wrapping at
    ''' the end. Setting Handled stops the carriage return from reaching the box. The same pattern
    ''' is repeated for TextBox2 through TextBox9.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If e.KeyChar = vbCr Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp
        If TextBox2.Text.Length = 0 Then
            住所入力.Enabled = False
        Else
            住所入力.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Text containing any character outside the allowed class is cleared. 住所入力 is disabled here
    ''' because the KeyUp check does not run when the text is changed in code. e.Cancel is not set,
    ''' so focus still leaves the box.
    ''' </summary>
    Private Sub TextBox2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        If System.Text.RegularExpressions.Regex.IsMatch(TextBox2.Text, "[^0-9--]+") Then
            TextBox2.Text = ""
            住所入力.Enabled = False
            MsgBox("数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
    End Sub

    ''' <summary>
    ''' Same rule as TextBox2 for this field; there is no button to disable here.
    ''' </summary>
    Private Sub TextBox6_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox6.Validating
        If System.Text.RegularExpressions.Regex.IsMatch(TextBox6.Text, "[^0-9--]+") Then
            TextBox6.Text = ""
            MsgBox("数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
    End Sub
    Private Sub TextBox7_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox7.Validating
        If System.Text.RegularExpressions.Regex.IsMatch(TextBox7.Text, "[^0-9--]+") Then
            TextBox7.Text = ""
            MsgBox("数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
    End Sub
    Private Sub TextBox8_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox8.Validating
        ' Uses a wider character class than the other numeric fields. Any character outside it
        ' clears the whole field.
        If System.Text.RegularExpressions.Regex.IsMatch(TextBox8.Text, "[^0-z,^$-/]+") Then
            TextBox8.Text = ""
            MsgBox("ローマ字・数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
    End Sub

    Private Sub 登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登録.Click
        ' In Visual Basic, comparing a string with Nothing by = treats Nothing as an empty string.
        ' So a box that is empty or only whitespace fails the check. Or evaluates both sides, and
        ' either blank box stops the insert before any database work.
        If TextBox1.Text.Trim = Nothing Or TextBox9.Text.Trim = Nothing Then
            MsgBox("会社名が未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            Dim sqlConn As System.Data.SqlServerCe.SqlCeConnection _
                = New System.Data.SqlServerCe.SqlCeConnection()
            Dim sqlCom As System.Data.SqlServerCe.SqlCeCommand
            sqlConn.ConnectionString = _
            "Data Source=" & System.IO.Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()
            ' XLink is not taken from any box; every new row gets the fixed literal in the
            ' statement. All user values go in as parameters and are trimmed first.
            sqlCom = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO CompanyData(XCompany,XLink,XPostNo,XAddress1,XAddress2,XAddress3,XTel,XFax,XMail,XCompanyS) VALUES(@XCompany,'１[品名＋図番]',@XPostNo,@XAddress1,@XAddress2,@XAddress3,@XTel,@XFax,@XMail,@XCompanyS)", sqlConn)
            sqlCom.Parameters.AddWithValue("@XCompany", TextBox1.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XPostNo", TextBox2.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XAddress1", TextBox3.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XAddress2", TextBox4.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XAddress3", TextBox5.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XTel", TextBox6.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XFax", TextBox7.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XMail", TextBox8.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XCompanyS", TextBox9.Text.Trim)
            ' A failed insert is handled here and not logged. The connection is closed, the cursor
            ' is restored and the message is shown. The form stays open with intInsertCheck
            ' unchanged, so the user can correct the input and press 登録 again.
            Try
                sqlCom.ExecuteNonQuery()
            Catch ex As Exception
                sqlConn.Close()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
                Exit Sub
            End Try
            sqlConn.Close()
            sqlConn.Dispose()
            ' The flag must be set before Me.Close. Close raises FormClosed synchronously, and
            ' that handler reads the flag to reload the main list.
            intInsertCheck = 1
            Me.Close()
        Catch ex As Exception
            '例外が発生した時の処理
            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then

                'ファイルが存在している時の処理

                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                '現在の時刻を書き込む
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[会社登録2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            Else

                'ファイルが存在していない時の処理

                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                '現在の時刻を書き込む
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[会社登録2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Looks up the postal code in TextBox2 and writes the matching address into TextBox3. PostData
    ''' is queried first, then PostData2, on one open connection.
    ''' </summary>
    Private Sub 住所入力_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 住所入力.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim sqlConn As System.Data.SqlServerCe.SqlCeConnection = New System.Data.SqlServerCe.SqlCeConnection()
        Try
            Dim strYusubinnBangou As String = TextBox2.Text.Trim
            Dim strNo As String = Nothing
            ' Keeps every character except hyphens. For example, "123-4567" becomes "1234567". If
            ' the text is empty or only hyphens, strNo stays Nothing and the query below receives
            ' an empty string.
            For I As Integer = 0 To strYusubinnBangou.Length - 1
                If strYusubinnBangou.Substring(I, 1) <> "-" Then
                    If strNo = Nothing Then
                        strNo = strYusubinnBangou.Substring(I, 1)
                    Else
                        strNo = strNo & strYusubinnBangou.Substring(I, 1)
                    End If
                End If
            Next

            Dim sqlData As System.Data.SqlServerCe.SqlCeDataReader
            Dim sqlCom As System.Data.SqlServerCe.SqlCeCommand
            sqlConn.ConnectionString = _
            "Data Source=" & System.IO.Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()

            sqlCom = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM PostData WHERE XPostNo=@XPostNo", sqlConn)
            sqlCom.Parameters.AddWithValue("@XPostNo", If(strNo, ""))
            sqlData = sqlCom.ExecuteReader()
            ' For each matching row, column 1 replaces TextBox3 and columns 2 and 3 are appended
            ' when not NULL. If column 1 is NULL, columns 2 and 3 are appended to whatever
            ' TextBox3 already held. With no match the box is left unchanged, and with several
            ' matches the last row wins.
            While sqlData.Read()
                If sqlData.IsDBNull(1) Then
                Else
                    TextBox3.Text = sqlData.GetString(1)
                End If
                If sqlData.IsDBNull(2) Then
                Else
                    TextBox3.Text = TextBox3.Text & sqlData.GetString(2)
                End If
                If sqlData.IsDBNull(3) Then
                Else
                    TextBox3.Text = TextBox3.Text & sqlData.GetString(3)
                End If
            End While

            ' Runs even when PostData matched. A match here overwrites the address already taken
            ' from PostData, so PostData2 has the final say.
            sqlCom = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM PostData2 WHERE XPostNo=@XPostNo", sqlConn)
            sqlCom.Parameters.AddWithValue("@XPostNo", If(strNo, ""))
            sqlData = sqlCom.ExecuteReader()
            While sqlData.Read()
                If sqlData.IsDBNull(1) Then
                Else
                    TextBox3.Text = sqlData.GetString(1)
                End If
                If sqlData.IsDBNull(2) Then
                Else
                    TextBox3.Text = TextBox3.Text & sqlData.GetString(2)
                End If
                If sqlData.IsDBNull(3) Then
                Else
                    TextBox3.Text = TextBox3.Text & sqlData.GetString(3)
                End If
            End While

            sqlConn.Close()
            sqlConn.Dispose()
        Catch ex As Exception
            '例外が発生した時の処理
            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then

                'ファイルが存在している時の処理

                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                '現在の時刻を書き込む
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[会社登録3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            Else

                'ファイルが存在していない時の処理

                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                '現在の時刻を書き込む
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[会社登録3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            sqlConn.Close()
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
    End Sub

    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        ' Closing raises FormClosed with intInsertCheck still 0, so only the EDitData reset runs.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sorts ListView items by the text of one subitem. The column index chooses whether the text
    ''' is compared as a date, as a string or as an integer.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer

        Private _column As Integer
        Private _order As System.Windows.Forms.SortOrder


        Public Sub New(ByVal col As Integer, ByVal strChecked As String)
            _column = col
            ' Only the exact text "昇順" gives ascending order. Any other text, including an empty
            ' combo box, gives descending.
            If strChecked = "昇順" Then
                _order = System.Windows.Forms.SortOrder.Ascending
            Else
                _order = System.Windows.Forms.SortOrder.Descending
            End If
        End Sub

        ''' <summary>
        ''' The column index chooses the comparison, and the sign is flipped for descending order. A
        ''' column index not listed in any branch leaves result at 0, so all items compare as equal.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim result As Integer = 0

            'ListViewItemに変換する
            Dim itemx As System.Windows.Forms.ListViewItem = DirectCast(x, System.Windows.Forms.ListViewItem)
            Dim itemy As System.Windows.Forms.ListViewItem = DirectCast(y, System.Windows.Forms.ListViewItem)

            If _column = 9999 Then
                ' Both subitems must parse as dates, or Parse throws while the ListView is
                ' sorting.
                result = DateTime.Compare(DateTime.Parse(itemx.SubItems(_column).Text), DateTime.Parse(itemy.SubItems(_column).Text))
            ElseIf _column = 0 Or _column = 2 Or _column = 3 Or _column = 4 Or _column = 5 Or _column = 6 Or _column = 7 Or _column = 8 Or _column = 9 Or _column = 10 Then
                ' Uses the current culture's String.Compare, so the order follows culture rules
                ' and not raw character codes.
                result = String.Compare(itemx.SubItems(_column).Text, itemy.SubItems(_column).Text)
            ElseIf _column = 1 Then
                ' The difference of the parsed integers serves as the sign. For example, "12"
                ' against "5" gives 7, so x sorts after y in ascending order. In descending order
                ' this becomes -7.
                result = Int32.Parse(itemx.SubItems(_column).Text) - Int32.Parse(itemy.SubItems(_column).Text)
            End If
            ' The constructor sets only Ascending or Descending, so the None branch is reached
            ' only if _order is changed some other way.
            If _order = System.Windows.Forms.SortOrder.Descending Then
                result = -result
            ElseIf _order = SortOrder.None Then
                result = 0
            End If
            Return result
        End Function

    End Class

End Class
