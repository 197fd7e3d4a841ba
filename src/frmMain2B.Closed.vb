' Runs when this form closes and sets whether X_frmMain.納期全件 is enabled, based on the mode in
' intfrmMain2BCheck. Any error is logged to logu.txt and shown to the user, and
' intBackupTimerCheck is then set.
Imports System.Data.SqlServerCe
Imports System.IO

Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmMain2B
    Inherits System.Windows.Forms.Form

    Private Sub frmMain2B_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Cursor.Current = Cursors.WaitCursor
        Dim MyConnection As SqlCeConnection
        Try
            Dim MyCommand As SqlCeCommand
            Dim MyReader As SqlCeDataReader
            MyConnection = New SqlCeConnection

            Dim strDBPath As String = Path.GetFullPath("./Database1.sdf")
            ' Mode 1 checks the database file in the working directory for saved rows.
            If intfrmMain2BCheck = 1 Then

                MyConnection.ConnectionString = "Data Source=" & strDBPath & ";"
                MyConnection.Open()
                MyCommand = New SqlCeCommand("SELECT * FROM DeriveryData", MyConnection)
                MyReader = MyCommand.ExecuteReader

                ' Starts disabled, and the loop enables it on the first row and stops, so an empty
                ' table leaves it disabled.
                X_frmMain.納期全件.Enabled = False
                While MyReader.Read()
                    X_frmMain.納期全件.Enabled = True
                    Exit While
                End While
                MyConnection.Close()
                MyConnection.Dispose()
            ElseIf intfrmMain2BCheck = 2 Then
                ' Mode 2 disables it only when the filter reads "全て" and the list shows no items.
                If ToolStripComboBox2.Text = "全て" And ListView1.Items.Count = 0 Then
                    X_frmMain.納期全件.Enabled = False
                Else
                    X_frmMain.納期全件.Enabled = True
                End If

            End If
        Catch ex As Exception
            ' Each log entry is a timestamped tag line followed by the message; a missing file is
            ' created first.
            If File.Exists(Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[納期管理1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[納期管理1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        Finally
            ' Releases the connection on the error path too.
            If MyConnection IsNot Nothing Then MyConnection.Dispose()
        End Try
        ' Runs whether or not an error was caught.
        intBackupTimerCheck = 1
        Cursor.Current = Cursors.Arrow
    End Sub

End Class
