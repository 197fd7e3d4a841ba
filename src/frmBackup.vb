' Copies a database file and the files of two folders into a backup location on a background
' worker while the dialog shows progress. Load lists both source folders, sizes the progress bar
' and starts the worker. The worker copies the database first, then the first folder's files into
' image and the second folder's into image2, reporting progress after each copy. The progress
' handler reads the counters the worker changes (i, iCheck, intImageCheck, intProgressBarCount,
' intBackupCheck) to choose the label text. After the last report it writes the current date into
' the application's own database and enables closing.
Imports System.IO
Imports System.Data.SqlServerCe

Public Class frmBackup

    '=====バックアップをフォルダごとに行う=====
    Private strFiles() As String
    ''' <summary>
    ''' Paths read once on load from strBackupPointC; the second phase copies them into image2.
    ''' </summary>
    Private strFiles2() As String
    ''' <summary>
    ''' Index into whichever array is being copied. It is reset to 0 between phases and is also read
    ''' by the progress handler.
    ''' </summary>
    Private i As Integer = 0
    ''' <summary>
    ''' Becomes 1 only after the database copy inside the first loop. When the first folder is empty
    ''' it stays 0, so the label keeps the database text throughout.
    ''' </summary>
    Private iCheck As Integer = 0
    ''' <summary>
    ''' 1 during the first phase and 2 during the second; it picks which array the label reads.
    ''' </summary>
    Private intImageCheck As Integer = 1
    Private intProgressBarCount As Integer = 0
    ''' <summary>
    ''' Set only when both phases finish without cancelling. The progress handler then stores the
    ''' date and ends the dialog.
    ''' </summary>
    Private intBackupCheck As Integer = 0

    Private Sub frmBackup_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        intBackupTimerCheck = 1
    End Sub

    '=====バックアップ用画面を表示時に行う=====
    Private Sub frmBackup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        strFiles = System.IO.Directory.GetFiles(strBackupPointB)
        strFiles2 = System.IO.Directory.GetFiles(strBackupPointC)
        ProgressBar1.Minimum = 0
        '=====ファイルの数を数えてカウントする=====
        If strFiles.Count <> 0 Or strFiles2.Count <> 0 Then
            ' With 3 files in one folder and 2 in the other, the maximum is 5. Each copy adds 1,
            ' so the bar reaches 5.
            ProgressBar1.Maximum = strFiles.Count + strFiles2.Count
        Else
            ' With both folders empty the maximum is 1 but the value stays 0.
            ProgressBar1.Maximum = 1
        End If
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Created before any copy so each target folder exists. CreateDirectory leaves an existing
        ' folder as it is.
        System.IO.Directory.CreateDirectory(strBackupPoint & "\image")
        System.IO.Directory.CreateDirectory(strBackupPoint & "\image2")
        '=====ファイル数をカウント=====
        If strFiles.Count <> 0 Then
            '=====ファイル数まで繰り返す=====
            While i <> strFiles.Count
                '=====最初にデータベースのバックアップを行う=====
                If iCheck = 0 Then
                    ' Placed inside the loop behind iCheck so it runs once, before the first image
                    ' copy.
                    File.Copy(strBackupPointA, strBackupPoint & "\Database1.sdf", True)
                    BackgroundWorker1.ReportProgress(intProgressBarCount)
                    iCheck = 1
                End If
                '=====画像のバックアップを行う=====
                File.Copy(strFiles(i), strBackupPoint & "\image\" & System.IO.Path.GetFileNameWithoutExtension(strFiles(i)) & System.IO.Path.GetExtension(strFiles(i)), True)
                '=====バックアップの進捗状況を次に渡す=====
                BackgroundWorker1.ReportProgress(intProgressBarCount)
                i = i + 1
                intProgressBarCount = intProgressBarCount + 1
                '=====キャンセルの受付=====
                If BackgroundWorker1.CancellationPending Then
                    e.Cancel = True
                    ' Checked only after a copy, so a file already started is finished first.
                    ' Returning here skips intBackupCheck, so no date is stored.
                    Return
                End If
            End While
        Else
            '=====データベースのバックアップを行う=====
            File.Copy(strBackupPointA, strBackupPoint & "\Database1.sdf", True)
            i = 1
            BackgroundWorker1.ReportProgress(intProgressBarCount)
        End If
        intImageCheck = 2
        i = 0
        If strFiles2.Count <> 0 Then
            While i <> strFiles2.Count
                '=====写真のパスが登録されているフォルダのバックアップを行う=====
                File.Copy(strFiles2(i), strBackupPoint & "\image2\" & System.IO.Path.GetFileNameWithoutExtension(strFiles2(i)) & System.IO.Path.GetExtension(strFiles2(i)), True)
                '=====バックアップの進捗状況を次に渡す=====
                BackgroundWorker1.ReportProgress(intProgressBarCount)
                i = i + 1
                intProgressBarCount = intProgressBarCount + 1
                '=====キャンセルの受付=====
                If BackgroundWorker1.CancellationPending Then
                    e.Cancel = True
                    Return
                End If
            End While
        Else
            '=====バックアップの進捗状況を次に渡す=====
            BackgroundWorker1.ReportProgress(intProgressBarCount)
        End If
        intBackupCheck = 1
        '=====バックアップの進捗状況を次に渡す=====
        BackgroundWorker1.ReportProgress(intProgressBarCount)
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Try
            If iCheck = 0 Then
                Label1.Text = "Database.sdf　しばらくお待ち下さい"
            Else
                '=====バックアップしているファイル名を表示する=====
                If intImageCheck = 1 Then
                    ' The worker may already have moved i past the last file, for example to 3 in
                    ' a 3-file array. That index throws, and the Catch clears the label.
                    Label1.Text = Path.GetFileNameWithoutExtension(strFiles(i)) & Path.GetExtension(strFiles(i)) & "　しばらくお待ち下さい"
                ElseIf intImageCheck = 2 Then
                    Label1.Text = Path.GetFileNameWithoutExtension(strFiles2(i)) & Path.GetExtension(strFiles2(i)) & "　しばらくお待ち下さい"
                End If
            End If
        Catch ex As Exception
            Label1.Text = Nothing
        End Try
        ProgressBar1.Value = intProgressBarCount
        '=====データベースの更新時間を入れ更新する=====
        If intBackupCheck = 1 Then
            Dim sqlDB As New SqlCeConnection
            ' The relative path is resolved against the working directory, so this updates the
            ' live database, not the backup copy.
            sqlDB.ConnectionString = "Data Source=" & System.IO.Path.GetFullPath("./Database1.sdf") & ";"
            sqlDB.Open()
            Dim sqlcmddb As SqlCeCommand = New SqlCeCommand("UPDATE OptionData SET XInsertTime=@XInsertTime WHERE XNo='1'", sqlDB)
            ' Months and days are padded to two digits, so month 3 is written as 03.
            sqlcmddb.Parameters.AddWithValue("@XInsertTime", DateTime.Now.Year & "/" & DateTime.Now.Month.ToString.PadLeft(2, "0") & "/" & DateTime.Now.Day.ToString.PadLeft(2, "0"))
            sqlcmddb.ExecuteNonQuery()
            sqlDB.Close()
            sqlDB.Dispose()

            strInsertTime = DateTime.Now.Year & "/" & DateTime.Now.Month.ToString.PadLeft(2, "0") & "/" & DateTime.Now.Day.ToString.PadLeft(2, "0")

            Label1.Text = "バックアップが完了しました"
            閉じる.Enabled = True
            キャンセル.Enabled = False
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' A copy that failed ends the work: its message is shown and the dialog can be closed. As after
    ''' a cancel, the timer does not start the backup again.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Label1.Text = e.Error.Message
            strInsertTimeCheck = "キャンセル"
            閉じる.Enabled = True
            キャンセル.Enabled = False
        End If
    End Sub

    '=====処理を中止する=====
    Private Sub キャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles キャンセル.Click
        If BackgroundWorker1.IsBusy Then
            ' CancelAsync only requests a stop. The form closes at once, while the worker stops
            ' after its current copy.
            BackgroundWorker1.CancelAsync()
            strInsertTimeCheck = "キャンセル"
            Me.Close()
        End If
    End Sub

    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub
End Class
