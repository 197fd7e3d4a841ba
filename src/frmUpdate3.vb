Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' 納期変更 of one row: loads the DeriveryData row selected in X_frmMain2B.ListView1 by its XAutono
''' (SubItems(13)) and changes its fields, its 状態 and 出荷日 by frmUpdate3_2's rules, and its
''' picture. On close it refreshes frmMain2B's list after a change, and always releases the edit lock.
''' </summary>
Public Class frmUpdate3

    Dim intUpdateCheck As Integer = 0
    Dim intAutono As Integer
    ''' <summary>The picture shown on load, so that a copy is made only when another one was picked.</summary>
    Dim strImageLocation As String

    Private Sub frmUpdate3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Today as the default dates, as frmUpdate3_2 sets its shipment date.
        TextBox3.Text = Date.Now.Year
        ComboBox2.Text = Date.Now.Month.ToString.PadLeft(2, "0"c)
        ComboBox4.Text = Date.Now.Day.ToString.PadLeft(2, "0"c)
        TextBox8.Text = Date.Now.Year
        ComboBox6.Text = Date.Now.Month.ToString.PadLeft(2, "0"c)
        ComboBox5.Text = Date.Now.Day.ToString.PadLeft(2, "0"c)
        Try
            intAutono = CInt(X_frmMain2B.ListView1.SelectedItems(0).SubItems(13).Text)
            Dim sqlConn As New SqlCeConnection()
            sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()
            Dim sqlData As SqlCeDataReader = New SqlCeCommand("SELECT * FROM CompanyData ORDER BY XCompanyS", sqlConn).ExecuteReader()
            While sqlData.Read()
                ComboBox1.Items.Add(sqlData.GetString(0))
            End While
            Dim sqlCom As New SqlCeCommand("SELECT * FROM DeriveryData WHERE XAutono=@XAutono", sqlConn)
            sqlCom.Parameters.AddWithValue("@XAutono", intAutono)
            sqlData = sqlCom.ExecuteReader()
            While sqlData.Read()
                Dim strField(13) As String
                For I As Integer = 0 To 13
                    strField(I) = If(I = 6 OrElse sqlData.IsDBNull(I), "", sqlData.GetString(I))
                Next
                ComboBox1.Text = strField(0)
                TextBox1.Text = strField(1)
                TextBox2.Text = strField(2)
                If strField(3) = "0至急" Then
                    RadioButton2.Checked = True
                ElseIf strField(3).Length = 8 Then
                    TextBox3.Text = strField(3).Substring(0, 4)
                    ComboBox2.Text = strField(3).Substring(4, 2)
                    ComboBox4.Text = strField(3).Substring(6, 2)
                End If
                TextBox4.Text = strField(4)
                RichTextBox1.Text = strField(5)
                TextBox7.Text = strField(7)
                TextBox6.Text = strField(9)
                TextBox5.Text = strField(10)
                ' The state first: its handler picks the shipment button, which the stored date then sets.
                ComboBox3.Text = If(strField(11) = "完納", "完納", "未納")
                If strField(12).Length = 8 Then
                    TextBox8.Text = strField(12).Substring(0, 4)
                    ComboBox6.Text = strField(12).Substring(4, 2)
                    ComboBox5.Text = strField(12).Substring(6, 2)
                Else
                    RadioButton4.Checked = True
                End If
                If strField(13) <> Nothing Then
                    PictureBox1.ImageLocation = strDirectory & "/image2" & strField(13).Replace("\", "/")
                    strImageLocation = PictureBox1.ImageLocation
                End If
            End While
            sqlConn.Close()
            sqlConn.Dispose()
        Catch ex As Exception
            WriteLog("納期変更1", ex)
        End Try
        ComboBox1.Enabled = intfrmMain2BCheck <> 1
    End Sub

    ''' <summary>至急 takes no date, so the date inputs are off while it is chosen.</summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        TextBox3.Enabled = RadioButton1.Checked
        ComboBox2.Enabled = RadioButton1.Checked
        ComboBox4.Enabled = RadioButton1.Checked
    End Sub

    ''' <summary>As frmUpdate3_2: 未納 has no shipment date (-), 完納 takes a date or -.</summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim blnDone As Boolean = ComboBox3.Text = "完納"
        TextBox8.Enabled = blnDone
        ComboBox6.Enabled = blnDone
        ComboBox5.Enabled = blnDone
        RadioButton3.Enabled = blnDone
        RadioButton4.Enabled = blnDone
        RadioButton3.Checked = blnDone
        RadioButton4.Checked = Not blnDone
    End Sub

    ''' <summary>
    ''' 電卓: frmDentaku writes its result back into X_frmUpdate3 by intDentaku2Check: 1 TextBox4 注文数,
    ''' 2 TextBox6 納品数, 3 TextBox5 単価, 4 TextBox7 合計金額.
    ''' </summary>
    Private Sub TextBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.DoubleClick, TextBox5.DoubleClick, TextBox6.DoubleClick, TextBox7.DoubleClick
        Dim frmDentaku As New frmDentaku
        strDentaku1Check = "frmUpdate3"
        intDentaku2Check = Array.IndexOf(New TextBox() {TextBox4, TextBox6, TextBox5, TextBox7}, sender) + 1
        X_frmUpdate3 = Me
        frmDentaku.ShowDialog()
        frmDentaku.Dispose()
    End Sub

    Private Sub 参照_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 参照.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            PictureBox1.ImageLocation = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Writes the row back by XAutono: the due date as yyyyMMdd or 0至急, the shipment date as yyyyMMdd
    ''' or -, and a newly picked picture copied into image2 under the row's number.
    ''' </summary>
    Private Sub 変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 変更.Click
        If ComboBox1.Text = Nothing Or TextBox1.Text.Trim = Nothing Or TextBox2.Text.Trim = Nothing Then
            MsgBox("会社名、品名、図番のいずれかが未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
        If RadioButton1.Checked And Not Regex.IsMatch(TextBox3.Text, "^[0-9]{4}$") Then
            MsgBox("納期の年は4桁で入力するようにして下さい。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
        If ComboBox3.Text = "完納" And RadioButton3.Checked And Not Regex.IsMatch(TextBox8.Text, "^[0-9]{4}$") Then
            MsgBox("出荷日の年は4桁で入力するようにして下さい。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Try
            Dim sqlConn As New SqlCeConnection()
            sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()
            Dim strLink As String = Nothing
            Dim sqlCom As New SqlCeCommand("SELECT * FROM CompanyData WHERE XCompany=@XCompany", sqlConn)
            sqlCom.Parameters.AddWithValue("@XCompany", ComboBox1.Text)
            Dim sqlData As SqlCeDataReader = sqlCom.ExecuteReader()
            While sqlData.Read()
                strLink = sqlData.GetString(2)
            End While
            sqlData.Close()

            sqlCom = New SqlCeCommand("UPDATE DeriveryData SET XCompany=@XCompany,XParts=@XParts,XDrawno=@XDrawno,XDerivery=@XDerivery,XNumber1=@XNumber1,XNote=@XNote," _
                                      & "XTotal=@XTotal,XLink=@XLink,XNumber2=@XNumber2,XPrice=@XPrice,XState=@XState,XShipment=@XShipment WHERE XAutono=@XAutono", sqlConn)
            sqlCom.Parameters.AddWithValue("@XCompany", ComboBox1.Text)
            sqlCom.Parameters.AddWithValue("@XParts", TextBox1.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XDrawno", TextBox2.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XDerivery", If(RadioButton1.Checked, TextBox3.Text & ComboBox2.Text & ComboBox4.Text, "0至急"))
            sqlCom.Parameters.AddWithValue("@XNumber1", TextBox4.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XNote", RichTextBox1.Text)
            sqlCom.Parameters.AddWithValue("@XTotal", TextBox7.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XLink", strLink)
            sqlCom.Parameters.AddWithValue("@XNumber2", TextBox6.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XPrice", TextBox5.Text.Trim)
            sqlCom.Parameters.AddWithValue("@XState", ComboBox3.Text)
            sqlCom.Parameters.AddWithValue("@XShipment", If(RadioButton3.Checked, TextBox8.Text & ComboBox6.Text & ComboBox5.Text, "-"))
            sqlCom.Parameters.AddWithValue("@XAutono", intAutono)
            sqlCom.ExecuteNonQuery()

            If PictureBox1.ImageLocation <> Nothing And PictureBox1.ImageLocation <> strImageLocation Then
                File.Copy(PictureBox1.ImageLocation, strDirectory & "\image2\" & intAutono & ".jpg", True)
                sqlCom = New SqlCeCommand("UPDATE DeriveryData SET XImage=@XImage WHERE XAutono=@XAutono", sqlConn)
                sqlCom.Parameters.AddWithValue("@XImage", "\" & intAutono & ".jpg")
                sqlCom.Parameters.AddWithValue("@XAutono", intAutono)
                sqlCom.ExecuteNonQuery()
            End If
            sqlConn.Close()
            sqlConn.Dispose()
            intUpdateCheck = 1
            Me.Close()
        Catch ex As Exception
            WriteLog("納期変更2", ex)
        End Try
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>Refreshes frmMain2B's list by its own rebuild for the current 状態 after a change, then releases the edit lock.</summary>
    Private Sub frmUpdate3_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If intUpdateCheck = 1 Then
                X_frmMain2B.ToolStripComboBox2_SelectedIndexChanged(Nothing, Nothing)
            End If
            ReleaseEditLock()
        Catch ex As Exception
            WriteLog("納期変更3", ex)
        End Try
    End Sub

    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub

End Class
