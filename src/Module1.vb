Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Globals the forms share: the open forms they reach each other by, the modes and flags one form
''' sets for another, and the folders and settings frmMain reads at start.
''' </summary>
Module Module1

    Public X_frmMain As frmMain
    Public X_frmMain2A As frmMain2A
    Public X_frmMain2B As frmMain2B
    Public X_frmInsert2 As frmInsert2
    Public X_frmInsert3 As frmInsert3
    Public X_frmUpdate2 As frmUpdate2
    Public X_frmUpdate3 As frmUpdate3

    Public intfrmMain2BCheck As Integer          ' 1 個別 / 2 全件
    Public intfrmMain2ACheck As Integer          ' 1 from frmMain / 2 from frmMain2B
    Public intfrmMain2AInsetCheck As Integer     ' 1 when a stock dialog changed PartsData
    Public intDeriveryPrintCheck As Integer      ' 0 all, 1 red, 2 yellow, 3 red and yellow
    Public intPage2BCheck As Integer
    Public intBackupTimerCheck As Integer = 1    ' 0 while a dialog is open
    Public intMasterPasswordCheck As Integer     ' 1 after the right master password
    Public intDentaku2Check As Integer

    Public strDirectory As String
    Public strBackupPoint As String
    Public strBackupPointA As String
    Public strBackupPointB As String
    Public strBackupPointC As String
    Public strInsertTime As String
    Public strInsertTimeCheck As String
    Public strMasterPassword As String
    Public strDentaku1Check As String

    ''' <summary>
    ''' Takes the one-row edit lock for this PC as frmMain2B's openers do. When another PC holds it,
    ''' says which and returns False; the dialog that follows releases it on close.
    ''' </summary>
    Public Function TakeEditLock() As Boolean
        Dim connection As New SqlCeConnection()
        connection.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
        connection.Open()
        Dim cmd As New SqlCeCommand("SELECT * FROM EDitData WHERE Xno='1'", connection)
        Dim dr As SqlCeDataReader = cmd.ExecuteReader()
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
                Return False
            End If
        End While
        connection.Close()
        connection.Dispose()
        Return True
    End Function

    ''' <summary>Frees the edit lock, as the dialogs that edit do on close.</summary>
    Public Sub ReleaseEditLock()
        Dim connection As New SqlCeConnection()
        connection.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
        connection.Open()
        Dim cmd As New SqlCeCommand("UPDATE EDitData SET XEditCheck='0',XPcName='' WHERE XNo='1'", connection)
        cmd.ExecuteNonQuery()
        connection.Close()
        connection.Dispose()
    End Sub

    ''' <summary>Appends the time, the handler's tag and the message to logu.txt, then shows the message.</summary>
    Public Sub WriteLog(ByVal strTag As String, ByVal ex As Exception)
        Dim TextFile As StreamWriter = File.AppendText(Path.GetFullPath("./logu.txt"))
        TextFile.WriteLine(DateTime.Now.ToString() & "[" & strTag & "]")
        TextFile.WriteLine(ex.Message)
        TextFile.Close()
        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
    End Sub

End Module
