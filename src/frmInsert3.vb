Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' 納期登録: adds one 未納 DeriveryData row for a company (frmMain's selected one in mode 1, chosen from
''' CompanyData in mode 2), with an optional drawing picture copied into image2. On close it refreshes
''' frmMain2B's list when a row was added, and always releases the edit lock its opener took.
''' </summary>
Public Class frmInsert3

    Dim intInsertCheck As Integer = 0

    Private Sub frmInsert3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim sqlConn As New SqlCeConnection()
            sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()
            Dim sqlData As SqlCeDataReader = New SqlCeCommand("SELECT * FROM CompanyData ORDER BY XCompanyS", sqlConn).ExecuteReader()
            While sqlData.Read()
                ComboBox1.Items.Add(sqlData.GetString(0))
            End While
            sqlConn.Close()
            sqlConn.Dispose()
        Catch ex As Exception
            WriteLog("納期登録1", ex)
        End Try
        If intfrmMain2BCheck = 1 Then
            ComboBox1.Text = X_frmMain.ListView1.SelectedItems(0).Text
            ComboBox1.Enabled = False
        End If
        ' Nothing delivered yet, and today as the default due date, padded as the month and day
        ' lists hold them.
        TextBox6.Text = "0"
        TextBox3.Text = Date.Now.Year
        ComboBox2.Text = Date.Now.Month.ToString.PadLeft(2, "0"c)
        ComboBox4.Text = Date.Now.Day.ToString.PadLeft(2, "0"c)
    End Sub

    ''' <summary>至急 takes no date, so the date inputs are off while it is chosen.</summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        TextBox3.Enabled = RadioButton1.Checked
        ComboBox2.Enabled = RadioButton1.Checked
        ComboBox4.Enabled = RadioButton1.Checked
    End Sub

    ''' <summary>
    ''' 電卓: frmDentaku writes its result back into X_frmInsert3 by intDentaku2Check: 1 TextBox4 注文数,
    ''' 2 TextBox6 納品数, 3 TextBox5 単価, 4 TextBox7 合計金額.
    ''' </summary>
    Private Sub TextBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.DoubleClick, TextBox5.DoubleClick, TextBox6.DoubleClick, TextBox7.DoubleClick
        Dim frmDentaku As New frmDentaku
        strDentaku1Check = "frmInsert3"
        intDentaku2Check = Array.IndexOf(New TextBox() {TextBox4, TextBox6, TextBox5, TextBox7}, sender) + 1
        X_frmInsert3 = Me
        frmDentaku.ShowDialog()
        frmDentaku.Dispose()
    End Sub

    Private Sub 参照_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 参照.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            PictureBox1.ImageLocation = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' The due date is stored as yyyyMMdd, or 0至急 for 至急; the row starts 未納 with no shipment date
    ''' (-), and takes the company's link for frmMain2B's stock and history lookups.
    ''' </summary>
    Private Sub 登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登録.Click
        If ComboBox1.Text = Nothing Or TextBox1.Text.Trim = Nothing Or TextBox2.Text.Trim = Nothing Then
            MsgBox("会社名、品名、図番のいずれかが未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
        If RadioButton1.Checked And Not Regex.IsMatch(TextBox3.Text, "^[0-9]{4}$") Then
            MsgBox("納期の年は4桁で入力するようにして下さい。", MsgBoxStyle.Exclamation, "メッセージ")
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

            sqlCom = New SqlCeCommand("INSERT INTO DeriveryData(XCompany,XParts,XDrawno,XDerivery,XNumber1,XNote,XTotal,XLink,XNumber2,XPrice,XState,XShipment)" _
                                      & " VALUES(@XCompany,@XParts,@XDrawno,@XDerivery,@XNumber1,@XNote,@XTotal,@XLink,@XNumber2,@XPrice,'未納','-')", sqlConn)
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
            sqlCom.ExecuteNonQuery()

            ' The picture is copied into image2 under the new row's number, as frmImage names its
            ' copies in image, and XImage keeps the name from the folder on.
            If PictureBox1.ImageLocation <> Nothing Then
                sqlData = New SqlCeCommand("SELECT * FROM DeriveryData ORDER BY XAutono DESC", sqlConn).ExecuteReader()
                sqlData.Read()
                Dim intAutono As Integer = sqlData.GetInt32(6)
                sqlData.Close()
                File.Copy(PictureBox1.ImageLocation, strDirectory & "\image2\" & intAutono & ".jpg", True)
                sqlCom = New SqlCeCommand("UPDATE DeriveryData SET XImage=@XImage WHERE XAutono=@XAutono", sqlConn)
                sqlCom.Parameters.AddWithValue("@XImage", "\" & intAutono & ".jpg")
                sqlCom.Parameters.AddWithValue("@XAutono", intAutono)
                sqlCom.ExecuteNonQuery()
            End If
            sqlConn.Close()
            sqlConn.Dispose()
            intInsertCheck = 1
            Me.Close()
        Catch ex As Exception
            WriteLog("納期登録2", ex)
        End Try
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>Refreshes frmMain2B's list by its own rebuild for the current 状態 when a row was added, then releases the edit lock.</summary>
    Private Sub frmInsert3_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If intInsertCheck = 1 Then
                X_frmMain2B.ToolStripComboBox2_SelectedIndexChanged(Nothing, Nothing)
            End If
            ReleaseEditLock()
        Catch ex As Exception
            WriteLog("納期登録3", ex)
        End Try
    End Sub

    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub

End Class
