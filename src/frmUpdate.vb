Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Changes the company selected in X_frmMain's list, on frmInsert's pattern. The name is the key of
''' every other table, so it is shown but kept. On close it reloads the list after a change, and
''' always releases the edit lock and restarts the backup timer.
''' </summary>
Public Class frmUpdate

    ''' <summary>
    ''' Stays 0 until an UPDATE has run; FormClosed reloads X_frmMain's list only when it is 1, so a
    ''' plain close does no reload.
    ''' </summary>
    Dim intUpdateCheck As Integer = 0
    ''' <summary>
    ''' The selected row's XAutono, read from column 1; it is the UPDATE's WHERE key, so the company
    ''' name in TextBox1 is never used to find the row.
    ''' </summary>
    Dim intAutono As Integer

    ''' <summary>
    ''' Runs on every way out (変更, 閉じる or the window's close box). intBackupTimerCheck is set
    ''' outside the Try, so the backup timer restarts even if the reload or the lock release throws.
    ''' </summary>
    Private Sub frmUpdate_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Cursor.Current = Cursors.WaitCursor
        Try
            If intUpdateCheck = 1 Then
                X_frmMain.LoadCompanyList()
            End If
            ReleaseEditLock()
        Catch ex As Exception
            WriteLog("会社変更1", ex)
        End Try
        Cursor.Current = Cursors.Arrow
        intBackupTimerCheck = 1  ' バックアップタイマーをスタート。
    End Sub

    Private Sub frmUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Screens at least 1680 pixels wide get the larger 14pt font.
        If Screen.PrimaryScreen.Bounds.Width >= 1680 Then
            Me.Font = New Font(Me.Font.Name, 14) ' フォントサイズ 14ptに設定
        End If
        ' Columns as frmMain lists them: 0 name, 1 XAutono, 2 link, 3 to 9 the fields, 10 first letter.
        Dim objItem As ListViewItem = X_frmMain.ListView1.SelectedItems(0)
        TextBox1.Text = objItem.Text
        ' The XAutono column must hold digits; Integer.Parse throws on any other text.
        intAutono = Integer.Parse(objItem.SubItems(1).Text)
        ' A link text not found among ComboBox1's items gives IndexOf -1, which leaves the combo
        ' with no selection.
        ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(objItem.SubItems(2).Text)
        Dim txtFields() As TextBox = {TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8}
        For I As Integer = 0 To txtFields.Length - 1
            ' TextBox2 through TextBox8 take columns 3 through 9 in order, e.g. TextBox2 gets
            ' column 3 and TextBox8 gets column 9.
            txtFields(I).Text = objItem.SubItems(I + 3).Text
        Next
        TextBox9.Text = objItem.SubItems(10).Text
        住所入力.Enabled = TextBox2.Text.Length <> 0
    End Sub

    ''' <summary>
    ''' Handled on KeyUp as well as KeyDown, because on KeyDown the box does not yet hold the key's
    ''' character; KeyUp sees the text after the change.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown, TextBox2.KeyUp
        住所入力.Enabled = TextBox2.Text.Length <> 0
    End Sub

    ''' <summary>Enter moves to the next control in tab order, as in frmInsert.</summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress, TextBox7.KeyPress, TextBox8.KeyPress, TextBox9.KeyPress
        If e.KeyChar = vbCr Then
            ' vbCr is the character the Enter key sends; e.Handled keeps it from going into the
            ' box.
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by TextBox2, TextBox6 and TextBox7. Any character outside the class, a letter for
    ''' example, clears the whole box; e.Cancel is not set, so focus still moves on.
    ''' </summary>
    Private Sub TextBox2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating, TextBox6.Validating, TextBox7.Validating
        Dim txtBox As TextBox = CType(sender, TextBox)
        If Regex.IsMatch(txtBox.Text, "[^0-9--]+") Then
            txtBox.Text = ""
            住所入力.Enabled = TextBox2.Text.Length <> 0
            MsgBox("数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
    End Sub

    Private Sub TextBox8_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox8.Validating
        ' Anything outside the ranges 0 to z and $ to /, the comma or the caret clears TextBox8.
        If Regex.IsMatch(TextBox8.Text, "[^0-z,^$-/]+") Then
            TextBox8.Text = ""
            MsgBox("ローマ字・数字・一部の記号以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
    End Sub

    Private Sub 変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 変更.Click
        ' Comparing a string with Nothing in VB treats Nothing as "", so a name or first letter
        ' that is empty or only spaces stops the update.
        If TextBox1.Text.Trim = Nothing Or TextBox9.Text.Trim = Nothing Then
            MsgBox("会社名が未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim sqlConn As New SqlCeConnection()
            ' The relative path is resolved against the process's current directory, not the
            ' program's folder.
            sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()
            ' Every field but the company name is rewritten; XCompanyS comes from TextBox9.
            Dim sqlCom As New SqlCeCommand("UPDATE CompanyData SET XLink=@XLink,XPostNo=@XPostNo,XAddress1=@XAddress1,XAddress2=@XAddress2,XAddress3=@XAddress3,XTel=@XTel,XFax=@XFax,XMail=@XMail,XCompanyS=@XCompanyS WHERE XAutono=@XAutono", sqlConn)
            sqlCom.Parameters.AddWithValue("@XLink", ComboBox1.Text)
            sqlCom.Parameters.AddWithValue("@XPostNo", TextBox2.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XAddress1", TextBox3.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XAddress2", TextBox4.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XAddress3", TextBox5.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XTel", TextBox6.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XFax", TextBox7.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XMail", TextBox8.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XCompanyS", TextBox9.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XAutono", intAutono)
            sqlCom.ExecuteNonQuery()
            sqlConn.Close()
            sqlConn.Dispose()
            ' Set before Close, since FormClosed reads it to decide whether to reload.
            intUpdateCheck = 1
            Me.Close()
        Catch ex As Exception
            WriteLog("会社変更2", ex)
        End Try
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Fills 住所 (TextBox3) from PostData, then PostData2, for the postal number without hyphens,
    ''' as frmInsert's 住所入力 does; with no match the typed address stays.
    ''' </summary>
    Private Sub 住所入力_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 住所入力.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim sqlConn As New SqlCeConnection()
            sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()
            ' PostData is read before PostData2; each matching row replaces TextBox3 with column 1
            ' and appends columns 2 and 3, so the last match across both tables wins. A typed
            ' 123-4567 is looked up as 1234567.
            For Each strTable As String In {"PostData", "PostData2"}
                Dim sqlCom As New SqlCeCommand("SELECT * FROM " & strTable & " WHERE XPostNo=@XPostNo", sqlConn)
                sqlCom.Parameters.AddWithValue("@XPostNo", TextBox2.Text.Trim.Replace("-", ""))
                Dim sqlData As SqlCeDataReader = sqlCom.ExecuteReader()
                While sqlData.Read()
                    ' When column 1 is null, columns 2 and 3 are appended to whatever TextBox3
                    ' already holds.
                    If Not sqlData.IsDBNull(1) Then TextBox3.Text = sqlData.GetString(1)
                    If Not sqlData.IsDBNull(2) Then TextBox3.Text = TextBox3.Text & sqlData.GetString(2)
                    If Not sqlData.IsDBNull(3) Then TextBox3.Text = TextBox3.Text & sqlData.GetString(3)
                End While
            Next
            sqlConn.Close()
            sqlConn.Dispose()
        Catch ex As Exception
            WriteLog("会社変更3", ex)
        End Try
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Closing leaves intUpdateCheck at 0 unless 変更 succeeded, so FormClosed only releases the lock
    ''' and restarts the timer.
    ''' </summary>
    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub

End Class
