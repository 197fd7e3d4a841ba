Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' frmMain is the company list window. At load it records the working folder and the three backup
''' sources, reads the OptionData settings, lists CompanyData and starts the timer that offers a
''' backup. One selected company fills the detail labels and enables the per-company actions. The
''' delivery and stock windows open as modal dialogs after a mode flag is set in Module1, which they
''' read. Editing actions take the shared edit lock before their dialog, and opening a dialog sets
''' intBackupTimerCheck to 0 so a timer tick cannot open frmBackup over it.
''' </summary>
Public Class frmMain

    ''' <summary>The column the list is sorted by; the reload sorts by column 10 as frmInsert's does.</summary>
    Private intSortColumn As Integer = 10

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        X_frmMain = Me
        ' The folder current at start becomes strDirectory, the root from which the image and
        ' image2 paths are built; the backup sources are the database file and both picture
        ' folders under it.
        strDirectory = Directory.GetCurrentDirectory()
        strBackupPointA = strDirectory & "\Database1.sdf"
        strBackupPointB = strDirectory & "\image"
        strBackupPointC = strDirectory & "\image2"
        ' Choosing the first sort option fires its SelectedIndexChanged handler, so a comparer is
        ' in place before the list is filled.
        ToolStripComboBox1.SelectedIndex = 0
        Try
            Dim sqlConn As New SqlCeConnection()
            sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlConn.Open()
            ' Only the row with XNo 1 is read. A NULL column becomes an empty string, and with no
            ' such row the three settings stay Nothing.
            Dim sqlData As SqlCeDataReader = New SqlCeCommand("SELECT * FROM OptionData WHERE XNo='1'", sqlConn).ExecuteReader()
            While sqlData.Read()
                strInsertTime = If(sqlData.IsDBNull(1), "", sqlData.GetString(1))
                strBackupPoint = If(sqlData.IsDBNull(2), "", sqlData.GetString(2))
                strMasterPassword = If(sqlData.IsDBNull(3), "", sqlData.GetString(3))
            End While
            sqlConn.Close()
            sqlConn.Dispose()
            LoadCompanyList()
        Catch ex As Exception
            WriteLog("会社管理1", ex)
        End Try
        ' The timer starts even when loading failed and was logged, so the backup check still
        ' runs.
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Lists CompanyData as frmInsert's reload does, counts it in Label2, clears the selection's
    ''' details and enables 納期全件 only when DeriveryData has a row.
    ''' </summary>
    Public Sub LoadCompanyList()
        Dim sqlConn As New SqlCeConnection()
        sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
        sqlConn.Open()
        ListView1.ListViewItemSorter = New frmInsert.ListViewItemComparer(intSortColumn, ToolStripComboBox1.Text)
        ListView1.Items.Clear()
        Dim sqlData As SqlCeDataReader = New SqlCeCommand("SELECT * FROM CompanyData ORDER BY XCompanyS", sqlConn).ExecuteReader()
        While sqlData.Read()
            Dim objLstView As New ListViewItem
            objLstView.Text = sqlData.GetString(0)
            ' Column 1 is read as an integer and shown as text.
            objLstView.SubItems.Add(sqlData.GetInt32(1).ToString)
            objLstView.SubItems.Add(sqlData.GetString(2))
            ' Columns 3 to 9 may be NULL and then show as empty text; subitem indexes match the
            ' column numbers, so these are the values ShowSelectedCompany puts in Label9 to
            ' Label15.
            For intColumn As Integer = 3 To 9
                objLstView.SubItems.Add(If(sqlData.IsDBNull(intColumn), "", sqlData.GetString(intColumn)))
            Next
            objLstView.SubItems.Add(sqlData.GetString(10))
            objLstView.ToolTipText = sqlData.GetString(0)
            ListView1.Items.Add(objLstView)
        End While
        Label2.Text = ListView1.Items.Count
        ' Clearing the list dropped any selection, so this call disables the per-company actions
        ' and blanks the details.
        ShowSelectedCompany()
        sqlData = New SqlCeCommand("SELECT * FROM DeriveryData", sqlConn).ExecuteReader()
        納期全件.Enabled = sqlData.Read()
        sqlConn.Close()
        sqlConn.Dispose()
    End Sub

    ''' <summary>
    ''' One selected company is shown in GroupBox1 and Label9-15 (columns 3 to 9) and enables the
    ''' actions on it; no selection clears and disables them.
    ''' </summary>
    Private Sub ShowSelectedCompany()
        ' Zero or several selected items both give False, so the details and actions apply only
        ' when exactly one company is selected.
        Dim blnSelected As Boolean = ListView1.SelectedItems.Count = 1
        会社変更UToolStripMenuItem.Enabled = blnSelected
        会社変更UToolStripMenuItem1.Enabled = blnSelected
        会社削除DToolStripMenuItem.Enabled = blnSelected
        会社削除DToolStripMenuItem1.Enabled = blnSelected
        納期個別.Enabled = blnSelected
        在庫.Enabled = blnSelected
        GroupBox1.Text = If(blnSelected, ListView1.SelectedItems(0).Text, Nothing)
        Dim lblDetails() As Label = {Label9, Label10, Label11, Label12, Label13, Label14, Label15}
        For I As Integer = 0 To lblDetails.Length - 1
            lblDetails(I).Text = If(blnSelected, ListView1.SelectedItems(0).SubItems(I + 3).Text, Nothing)
        Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ShowSelectedCompany()
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        intSortColumn = e.Column
        ' Assigning a new sorter re-sorts the list by the clicked column, and the comparer is also
        ' given the ToolStripComboBox1 text.
        ListView1.ListViewItemSorter = New frmInsert.ListViewItemComparer(intSortColumn, ToolStripComboBox1.Text)
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ListView1.ListViewItemSorter = New frmInsert.ListViewItemComparer(intSortColumn, ToolStripComboBox1.Text)
    End Sub

    ''' <summary>会社登録 (menu bar and context menu): frmInsert with the edit lock taken and the backup timer paused.</summary>
    Private Sub 会社登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 会社登録IToolStripMenuItem.Click, 会社登録IToolStripMenuItem1.Click
        Try
            ' When another PC holds the lock, TakeEditLock has already named it, and neither the
            ' timer flag nor the dialog is touched.
            If Not TakeEditLock() Then Exit Sub
            intBackupTimerCheck = 0
            Dim frmInsert As New frmInsert
            frmInsert.ShowDialog()
            frmInsert.Dispose()
        Catch ex As Exception
            WriteLog("会社管理2", ex)
        End Try
    End Sub

    ''' <summary>会社変更: frmUpdate on the selected company, with the edit lock taken and the backup timer paused.</summary>
    Private Sub 会社変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 会社変更UToolStripMenuItem.Click, 会社変更UToolStripMenuItem1.Click
        Try
            If Not TakeEditLock() Then Exit Sub
            intBackupTimerCheck = 0
            Dim frmUpdate As New frmUpdate
            frmUpdate.ShowDialog()
            frmUpdate.Dispose()
        Catch ex As Exception
            WriteLog("会社管理3", ex)
        End Try
    End Sub

    ''' <summary>
    ''' 会社削除: after the master password and a Yes/No confirmation, deletes the selected company's
    ''' rows in CompanyData, DeriveryData, PartsData and ImageData under the edit lock.
    ''' </summary>
    Private Sub 会社削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 会社削除DToolStripMenuItem.Click, 会社削除DToolStripMenuItem1.Click
        ' The timer is paused before the password dialog and set running again at the end, outside
        ' the Try, whatever the outcome.
        intBackupTimerCheck = 0
        ' It is reset here so that a password entered for an earlier action is not reused.
        intMasterPasswordCheck = 0
        Dim frmMasterPassword As New frmMasterPassword
        frmMasterPassword.ShowDialog()
        frmMasterPassword.Dispose()
        Try
            ' With AndAlso the lock is tried only after the right password, so a wrong one takes
            ' no lock and needs no release.
            If intMasterPasswordCheck = 1 AndAlso TakeEditLock() Then
                Dim strCompany As String = ListView1.SelectedItems(0).Text
                Dim sqlConn As New SqlCeConnection()
                sqlConn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
                sqlConn.Open()
                ' Answering No still closes the connection and releases the lock.
                If MsgBox(strCompany & "を削除してもよろしいですか？", MsgBoxStyle.YesNo, "メッセージ") = MsgBoxResult.Yes Then
                    ' The company name is the key in all four tables, so its deliveries, stock
                    ' rows and picture rows are removed with it.
                    For Each strTable As String In {"CompanyData", "DeriveryData", "PartsData", "ImageData"}
                        Dim sqlCom As New SqlCeCommand("DELETE FROM " & strTable & " WHERE XCompany=@XCompany", sqlConn)
                        sqlCom.Parameters.AddWithValue("@XCompany", strCompany)
                        sqlCom.ExecuteNonQuery()
                    Next
                    ' The reload also re-checks 納期全件, because the deleted deliveries may have left
                    ' DeriveryData empty.
                    LoadCompanyList()
                End If
                sqlConn.Close()
                sqlConn.Dispose()
                ReleaseEditLock()
            End If
        Catch ex As Exception
            WriteLog("会社管理4", ex)
        End Try
        intBackupTimerCheck = 1
    End Sub

    Private Sub 納期個別_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期個別.Click
        ' Mode 1 is the selected company's deliveries; on close, frmMain2B re-reads DeriveryData
        ' to set 納期全件.
        intfrmMain2BCheck = 1
        intBackupTimerCheck = 0
        Dim frmMain2B As New frmMain2B
        frmMain2B.ShowDialog()
        frmMain2B.Dispose()
    End Sub

    Private Sub 納期全件_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期全件.Click
        ' Mode 2 is all deliveries; on close, 納期全件 is disabled only when the list is empty under
        ' the 全て filter.
        intfrmMain2BCheck = 2
        intBackupTimerCheck = 0
        Dim frmMain2B As New frmMain2B
        frmMain2B.ShowDialog()
        frmMain2B.Dispose()
    End Sub

    Private Sub 在庫_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 在庫.Click
        ' Mode 1 makes frmMain2A list the selected company's stock and set the backup timer
        ' running again when it closes.
        intfrmMain2ACheck = 1
        intBackupTimerCheck = 0
        Dim frmMain2A As New frmMain2A
        frmMain2A.ShowDialog()
        frmMain2A.Dispose()
    End Sub

    ''' <summary>
    ''' Opens frmBackup while no dialog is open, when the last backup was not today and today's was
    ''' not cancelled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The escaped slashes keep the date text as yyyy/MM/dd under any culture. A stored
        ' last-backup day equal to today, or キャンセル in strInsertTimeCheck, stops the offer. An
        ' empty or missing setting never equals today, so a backup is offered.
        If intBackupTimerCheck = 1 And strInsertTime <> DateTime.Now.ToString("yyyy\/MM\/dd") And strInsertTimeCheck <> "キャンセル" Then
            ' The flag is cleared before the dialog so that ticks during it do nothing; this
            ' handler does not set it back to 1.
            intBackupTimerCheck = 0
            Dim frmBackup As New frmBackup
            frmBackup.ShowDialog()
            frmBackup.Dispose()
        End If
    End Sub

    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub

End Class
