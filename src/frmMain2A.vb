Imports System.Data.SqlServerCe
Imports System.IO

Public Class frmMain2A

    ''' <summary>The column the list is sorted by; the stock dialogs' rebuilds sort by column 5.</summary>
    Private intSortColumn As Integer = 5

    Private Sub frmMain2A_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        X_frmMain2A = Me
        ToolStripComboBox1.SelectedIndex = 0
        Try
            LoadPartsList()
        Catch ex As Exception
            WriteLog("在庫管理1", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists PartsData as the stock dialogs' rebuild does (frmInsert2): mode 1 the company selected in
    ''' frmMain, mode 2 the company of frmMain2B's selected delivery, narrowed by the first digit of
    ''' its link (１ 品名 and 図番, ２ 品名, ３ 図番). Each row gets the image of its 保管場所 and ● when
    ''' it has a note. The selection's details are cleared; printing is enabled while rows are listed.
    ''' </summary>
    Public Sub LoadPartsList()
        Dim strCompany As String
        Dim strSql As String = "SELECT * FROM PartsData WHERE XCompany=@XCompany"
        Dim objDerivery As ListViewItem = Nothing
        If intfrmMain2ACheck = 1 Then
            strCompany = X_frmMain.ListView1.SelectedItems(0).Text
        Else
            objDerivery = X_frmMain2B.ListView1.SelectedItems(0)
            strCompany = objDerivery.SubItems(1).Text
            Select Case objDerivery.SubItems(12).Text.Substring(0, 1)
                Case "１"
                    strSql &= " AND XParts=@XParts AND XDrawno=@XDrawno"
                Case "２"
                    strSql &= " AND XParts=@XParts"
                Case "３"
                    strSql &= " AND XDrawno=@XDrawno"
            End Select
        End If
        Dim sqlConn As New SqlCeConnection()
        sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
        sqlConn.Open()
        ListView1.ListViewItemSorter = New frmInsert2.ListViewItemComparer(intSortColumn, ToolStripComboBox1.Text)
        ListView1.Items.Clear()
        Dim sqlCom As New SqlCeCommand(strSql & " ORDER BY XSave", sqlConn)
        sqlCom.Parameters.AddWithValue("@XCompany", strCompany)
        If objDerivery IsNot Nothing Then
            sqlCom.Parameters.AddWithValue("@XParts", objDerivery.SubItems(2).Text)
            sqlCom.Parameters.AddWithValue("@XDrawno", objDerivery.SubItems(3).Text)
        End If
        Dim sqlData As SqlCeDataReader = sqlCom.ExecuteReader()
        While sqlData.Read()
            Dim objLstView As New ListViewItem
            objLstView.Text = sqlData.GetInt32(8).ToString
            For intColumn As Integer = 1 To 7
                objLstView.SubItems.Add(If(sqlData.IsDBNull(intColumn), "", sqlData.GetString(intColumn)))
            Next
            ' Every image of the 保管場所 adds a column, none adds a blank one.
            Dim sqlImage As New SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@XCompany AND XName=@XName", sqlConn)
            sqlImage.Parameters.AddWithValue("@XCompany", strCompany)
            sqlImage.Parameters.AddWithValue("@XName", If(sqlData.IsDBNull(5), "", sqlData.GetString(5)))
            Dim sqlImageData As SqlCeDataReader = sqlImage.ExecuteReader()
            Dim blnImage As Boolean = False
            While sqlImageData.Read()
                objLstView.SubItems.Add(sqlImageData.GetString(3))
                blnImage = True
            End While
            If Not blnImage Then objLstView.SubItems.Add("")
            objLstView.SubItems.Add(If(sqlData.IsDBNull(7) OrElse sqlData.GetString(7) = "", "", "●"))
            objLstView.ToolTipText = If(sqlData.IsDBNull(1), "", sqlData.GetString(1))
            ListView1.Items.Add(objLstView)
        End While
        sqlConn.Close()
        sqlConn.Dispose()
        ShowSelectedPart()
        在庫印刷IToolStripMenuItem3.Enabled = ListView1.Items.Count <> 0
        在庫印刷保管場所無PToolStripMenuItem.Enabled = ListView1.Items.Count <> 0
    End Sub

    ''' <summary>
    ''' One selected row shows the picture of its 保管場所 (画像 enabled when it has one) and its note,
    ''' and enables 在庫変更; any selection enables 在庫削除.
    ''' </summary>
    Private Sub ShowSelectedPart()
        Dim blnOne As Boolean = ListView1.SelectedItems.Count = 1
        Dim strImage As String = If(blnOne, ListView1.SelectedItems(0).SubItems(8).Text, "")
        在庫変更UToolStripMenuItem.Enabled = blnOne
        在庫変更UToolStripMenuItem1.Enabled = blnOne
        在庫削除DToolStripMenuItem.Enabled = ListView1.SelectedItems.Count <> 0
        在庫削除DToolStripMenuItem1.Enabled = ListView1.SelectedItems.Count <> 0
        ' Mono keeps a picture loaded from ImageLocation when the location is cleared, so it is dropped first.
        PictureBox1.Image = Nothing
        PictureBox1.ImageLocation = If(strImage = "", Nothing, strDirectory & "\image" & strImage)
        画像.Enabled = strImage <> ""
        RichTextBox1.Text = If(blnOne, ListView1.SelectedItems(0).SubItems(7).Text, Nothing)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ShowSelectedPart()
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        intSortColumn = e.Column
        ListView1.ListViewItemSorter = New frmInsert2.ListViewItemComparer(intSortColumn, ToolStripComboBox1.Text)
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ListView1.ListViewItemSorter = New frmInsert2.ListViewItemComparer(intSortColumn, ToolStripComboBox1.Text)
    End Sub

    ''' <summary>在庫登録 (menu bar and context menu): frmInsert2 with the edit lock taken.</summary>
    Private Sub 在庫登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 在庫登録IToolStripMenuItem.Click, 在庫登録IToolStripMenuItem1.Click
        Try
            If Not TakeEditLock() Then Exit Sub
            Dim frmInsert2 As New frmInsert2
            frmInsert2.ShowDialog()
            frmInsert2.Dispose()
        Catch ex As Exception
            WriteLog("在庫管理2", ex)
        End Try
    End Sub

    ''' <summary>在庫変更: frmUpdate2 on the selected row, with the edit lock taken.</summary>
    Private Sub 在庫変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 在庫変更UToolStripMenuItem.Click, 在庫変更UToolStripMenuItem1.Click
        Try
            If Not TakeEditLock() Then Exit Sub
            Dim frmUpdate2 As New frmUpdate2
            frmUpdate2.ShowDialog()
            frmUpdate2.Dispose()
        Catch ex As Exception
            WriteLog("在庫管理3", ex)
        End Try
    End Sub

    ''' <summary>画像登録: frmImage, the pictures of the company's 保管場所, with the edit lock taken.</summary>
    Private Sub 画像登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像登録GToolStripMenuItem.Click, 画像登録GToolStripMenuItem1.Click
        Try
            If Not TakeEditLock() Then Exit Sub
            Dim frmImage As New frmImage
            frmImage.ShowDialog()
            frmImage.Dispose()
        Catch ex As Exception
            WriteLog("在庫管理4", ex)
        End Try
    End Sub

    ''' <summary>
    ''' 在庫削除: under the edit lock and after a Yes/No confirmation, deletes the selected rows from
    ''' PartsData and lists the rest.
    ''' </summary>
    Private Sub 在庫削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 在庫削除DToolStripMenuItem.Click, 在庫削除DToolStripMenuItem1.Click
        Try
            If Not TakeEditLock() Then Exit Sub
            Dim strMsg As String = "これらの" & ListView1.SelectedItems.Count & "個のレコードを削除してもよろしいですか？"
            If ListView1.SelectedItems.Count = 1 Then strMsg = ListView1.SelectedItems(0).SubItems(1).Text & "を削除してもよろしいですか？"
            Dim sqlConn As New SqlCeConnection()
            sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()
            If MsgBox(strMsg, MsgBoxStyle.YesNo, "メッセージ") = MsgBoxResult.Yes Then
                For Each objLstView As ListViewItem In ListView1.SelectedItems
                    Dim sqlCom As New SqlCeCommand("DELETE FROM PartsData WHERE XAutono=@XAutono", sqlConn)
                    sqlCom.Parameters.AddWithValue("@XAutono", CInt(objLstView.Text))
                    sqlCom.ExecuteNonQuery()
                Next
                If intfrmMain2ACheck = 2 Then intfrmMain2AInsetCheck = 1
                LoadPartsList()
            End If
            sqlConn.Close()
            sqlConn.Dispose()
            ReleaseEditLock()
        Catch ex As Exception
            WriteLog("在庫管理5", ex)
        End Try
    End Sub

    ''' <summary>画像: the picture of the selected row's 保管場所, opened as frmMain2B's 画像 button does.</summary>
    Private Sub 画像_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 画像.Click
        Try
            Process.Start(strDirectory & "\" & "image" & ListView1.SelectedItems(0).SubItems(8).Text)
        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' When a stock dialog opened from frmMain2B changed PartsData, frmMain2B lists its deliveries
    ''' again so their 在庫 columns follow. Opened from frmMain, the backup timer runs again.
    ''' </summary>
    Private Sub frmMain2A_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If intfrmMain2AInsetCheck = 1 Then
            intfrmMain2AInsetCheck = 0
            X_frmMain2B.ToolStripComboBox2_SelectedIndexChanged(Nothing, Nothing)
        End If
        If intfrmMain2ACheck = 1 Then intBackupTimerCheck = 1
    End Sub

    ''' <summary>在庫印刷: the list's rows through frmPrint; 保管場所無 leaves out the 保管場所 column (5).</summary>
    Private Sub 在庫印刷_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 在庫印刷IToolStripMenuItem3.Click, 在庫印刷保管場所無PToolStripMenuItem.Click
        Dim frmPrint As New frmPrint
        frmPrint.PrintListView = ListView1
        If sender Is 在庫印刷保管場所無PToolStripMenuItem Then frmPrint.intSkipColumn = 5
        frmPrint.ShowDialog()
        frmPrint.Dispose()
    End Sub

    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub

End Class
