' Menu handlers for the main form's delivery-date (納期) items. The delete, register and change
' handlers share an edit lock stored in the EDitData row with Xno='1': if the flag column reads 0,
' this PC claims the lock and goes on; if another PC holds it, the user is told to wait and
' nothing happens. After passing the lock, each handler calls Delete() or opens a modal dialog.
' The print handlers skip the lock: they store a mode number in intDeriveryPrintCheck and open
' frmPrint. Every handler sets X_frmMain2B to this form before showing a dialog, and any exception
' is appended to logu.txt under a numbered tag and then shown to the user.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlServerCe
Imports System.Windows.Forms

Partial Public Class frmMain2B
    Inherits System.Windows.Forms.Form

#Region "納期削除"

    ''' <summary>
    ''' Runs Delete() only after this PC holds, or already held, the shared edit lock. Failures are
    ''' logged with tag [納期管理5].
    ''' </summary>
    Private Sub 削除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期削除DToolStripMenuItem.Click
        ' The connection is declared outside Try so that Finally can dispose of it on every path,
        ' including the early Exit Sub and the Catch branch.
        Dim connection As New SqlCeConnection()
        Try

            Dim dr As SqlCeDataReader
            Dim cmd As SqlCeCommand
            ' GetFullPath resolves "./" against the process's current directory, so the database
            ' is looked up wherever the working directory points.
            Dim strDBPath As String = System.IO.Path.GetFullPath("./Database1.sdf")
            connection.ConnectionString = "Data Source=" & strDBPath & ";"
            connection.Open()

            ' SELECT * makes the checks below depend on column order: ordinal 1 is read as the
            ' lock flag and ordinal 2 as the holding PC's name.
            cmd = New SqlCeCommand("SELECT * FROM EDitData WHERE Xno='1'", connection)
            dr = cmd.ExecuteReader()

            ' If no row has Xno='1', the loop body never runs and the handler goes on to Delete()
            ' without claiming any lock.
            While dr.Read()

                ' The string is compared with the integer 0 through VB's implicit numeric
                ' conversion, so "0" matches. A NULL or non-numeric value throws and ends in the
                ' Catch block. With flag "1" held by this same machine, neither branch applies and
                ' the handler goes on, so the holding PC can re-enter.
                If dr.GetString(1) = 0 Then

                    ' The claim writes flag '1' and this machine's name, so from now on only this
                    ' PC passes the ElseIf test below.
                    cmd = New SqlCeCommand("UPDATE EDitData SET XEditCheck='1',XPcName=@XPcName WHERE XNo='1'", connection)
                    cmd.Parameters.AddWithValue("@XPcName", Environment.MachineName)
                    cmd.ExecuteNonQuery()

                ElseIf dr.GetString(2) <> Environment.MachineName Then

                    MsgBox("PC名「" & dr.GetString(2) & "」が編集中です。しばらくお待ち下さい。", vbOKOnly, "メッセージ")

                    ' The reader and connection are closed before Exit Sub. Finally still runs
                    ' afterwards and disposes of the connection again.
                    dr.Close()
                    connection.Close()
                    connection.Dispose()
                    Exit Sub

                End If

            End While

            ' At this point the lock is held by this PC, and the connection is released before the
            ' delete work starts.
            connection.Close()
            connection.Dispose()

            Call Delete()

        Catch ex As Exception

            ' If the log file is missing, it is first created empty and then reopened for append.
            ' Either way, two lines are written: the timestamp with this handler's tag, then the
            ' exception message.
            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then

                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))

                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理5]")
                TextFile.WriteLine(ex.Message)

                TextFile.Close()

            Else
                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理5]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If

            ' The message box appears only after logging succeeds. If writing logu.txt throws,
            ' that exception leaves the handler, although Finally still runs.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")

        Finally
            connection.Dispose()
        End Try
    End Sub

#End Region

#Region "納期印刷"

    ''' <summary>
    ''' The four print handlers differ only in the value stored in intDeriveryPrintCheck (0 here,
    ''' then 1, 2 and 3 below) before the same frmPrint dialog opens. Printing never touches the
    ''' edit lock.
    ''' </summary>
    Private Sub 印刷PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期印刷PToolStripMenuItem.Click

        intDeriveryPrintCheck = 0
        Dim frmPrint As New frmPrint

        ' This is assigned before ShowDialog, so X_frmMain2B refers to this form for as long as
        ' the modal dialog is open.
        X_frmMain2B = Me
        frmPrint.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly after it returns.
        frmPrint.Dispose()

    End Sub

    Private Sub 印刷納期切れRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期印刷納期切れRToolStripMenuItem.Click
        intDeriveryPrintCheck = 1
        Dim frmPrint As New frmPrint

        X_frmMain2B = Me
        frmPrint.ShowDialog()
        frmPrint.Dispose()

    End Sub

    Private Sub 印刷2日前YToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期印刷2日前YToolStripMenuItem.Click
        intDeriveryPrintCheck = 2
        Dim frmPrint As New frmPrint

        X_frmMain2B = Me
        frmPrint.ShowDialog()
        frmPrint.Dispose()

    End Sub

    Private Sub 印刷納期切れ2日前ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期印刷納期切れ2日前ToolStripMenuItem.Click
        intDeriveryPrintCheck = 3
        Dim frmPrint As New frmPrint

        X_frmMain2B = Me
        frmPrint.ShowDialog()
        frmPrint.Dispose()

    End Sub

#End Region

#Region "納期登録"

    ''' <summary>
    ''' Takes the same edit lock as the delete handlers and then opens frmInsert3 modally. Failures
    ''' are logged with tag [納期管理6].
    ''' </summary>
    Private Sub 登録IToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期登録IToolStripMenuItem.Click

        Dim connection As New SqlCeConnection()
        Try

            Dim dr As SqlCeDataReader
            Dim cmd As SqlCeCommand
            Dim strDBPath As String = System.IO.Path.GetFullPath("./Database1.sdf")
            connection.ConnectionString = "Data Source=" & strDBPath & ";"
            connection.Open()

            cmd = New SqlCeCommand("SELECT * FROM EDitData WHERE Xno='1'", connection)
            dr = cmd.ExecuteReader()

            While dr.Read()

                If dr.GetString(1) = 0 Then

                    cmd = New SqlCeCommand("UPDATE EDitData SET XEditCheck='1',XPcName=@XPcName WHERE XNo='1'", connection)
                    cmd.Parameters.AddWithValue("@XPcName", Environment.MachineName)
                    cmd.ExecuteNonQuery()

                ElseIf dr.GetString(2) <> Environment.MachineName Then

                    MsgBox("PC名「" & dr.GetString(2) & "」が編集中です。しばらくお待ち下さい。", vbOKOnly, "メッセージ")

                    dr.Close()
                    connection.Close()
                    connection.Dispose()
                    Exit Sub

                End If

            End While

            connection.Close()
            connection.Dispose()

            ' This is reached only after the lock check has passed and the connection has been
            ' closed.
            Dim frmInsert3 As New frmInsert3

            X_frmMain2B = Me
            frmInsert3.ShowDialog()
            frmInsert3.Dispose()

        Catch ex As Exception

            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then

                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))

                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理6]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            Else
                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理6]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        Finally
            connection.Dispose()
        End Try
    End Sub

#End Region

#Region "納期変更"

    ''' <summary>
    ''' Takes the same edit lock and then picks the dialog by how many ListView1 items are selected.
    ''' Failures are logged with tag [納期管理7].
    ''' </summary>
    Private Sub 変更UToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期変更UToolStripMenuItem1.Click

        Dim connection As New SqlCeConnection()
        Try

            Dim dr As SqlCeDataReader
            Dim cmd As SqlCeCommand
            Dim strDBPath As String = System.IO.Path.GetFullPath("./Database1.sdf")
            connection.ConnectionString = "Data Source=" & strDBPath & ";"
            connection.Open()

            cmd = New SqlCeCommand("SELECT * FROM EDitData WHERE Xno='1'", connection)
            dr = cmd.ExecuteReader()

            While dr.Read()

                If dr.GetString(1) = 0 Then

                    cmd = New SqlCeCommand("UPDATE EDitData SET XEditCheck='1',XPcName=@XPcName WHERE XNo='1'", connection)
                    cmd.Parameters.AddWithValue("@XPcName", Environment.MachineName)
                    cmd.ExecuteNonQuery()

                ElseIf dr.GetString(2) <> Environment.MachineName Then

                    MsgBox("PC名「" & dr.GetString(2) & "」が編集中です。しばらくお待ち下さい。", vbOKOnly, "メッセージ")

                    dr.Close()
                    connection.Close()
                    connection.Dispose()
                    Exit Sub

                End If

            End While

            connection.Close()
            connection.Dispose()

            ' Exactly one selected item opens frmUpdate3. Any other count opens frmUpdate3_2: for
            ' example, three items or none.
            If ListView1.SelectedItems.Count = 1 Then

                Dim frmUpdate3 As New frmUpdate3

                X_frmMain2B = Me
                frmUpdate3.ShowDialog()
                frmUpdate3.Dispose()

            Else
                Dim frmUpdate3_2 As New frmUpdate3_2

                X_frmMain2B = Me
                frmUpdate3_2.ShowDialog()
                frmUpdate3_2.Dispose()

            End If

        Catch ex As Exception

            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then

                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))

                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理7]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            Else
                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理7]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")

        Finally
            connection.Dispose()
        End Try

    End Sub

#End Region

#Region "納期削除"

    ''' <summary>
    ''' Handles the second delete menu item. It matches the first delete handler step for step,
    ''' except that it logs under tag [納期管理8], so the log shows which menu item failed.
    ''' </summary>
    Private Sub 削除DToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 納期削除DToolStripMenuItem1.Click

        Dim connection As New SqlCeConnection()
        Try

            Dim dr As SqlCeDataReader
            Dim cmd As SqlCeCommand
            Dim strDBPath As String = System.IO.Path.GetFullPath("./Database1.sdf")
            connection.ConnectionString = "Data Source=" & strDBPath & ";"
            connection.Open()

            cmd = New SqlCeCommand("SELECT * FROM EDitData WHERE Xno='1'", connection)
            dr = cmd.ExecuteReader()

            While dr.Read()

                If dr.GetString(1) = 0 Then

                    cmd = New SqlCeCommand("UPDATE EDitData SET XEditCheck='1',XPcName=@XPcName WHERE XNo='1'", connection)
                    cmd.Parameters.AddWithValue("@XPcName", Environment.MachineName)
                    cmd.ExecuteNonQuery()

                ElseIf dr.GetString(2) <> Environment.MachineName Then

                    MsgBox("PC名「" & dr.GetString(2) & "」が編集中です。しばらくお待ち下さい。", vbOKOnly, "メッセージ")

                    dr.Close()
                    connection.Close()
                    connection.Dispose()
                    Exit Sub

                End If

            End While

            connection.Close()
            connection.Dispose()

            ' Delete() runs only when the lock row is absent, unclaimed, or already held by this
            ' machine.
            Call Delete()

        Catch ex As Exception

            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then

                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))

                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理8]")
                TextFile.WriteLine(ex.Message)

                TextFile.Close()

            Else
                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString & "[納期管理8]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")

        Finally
            ' Dispose runs here even after the explicit Close and Dispose calls above. The
            ' connection was built locally, so nothing else holds it.
            connection.Dispose()
        End Try
    End Sub

#End Region

End Class
