Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports Mono.Data.Sqlite

' Tests share the process's working directory (the program opens ./Database1.sdf), so they run one
' at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A fresh folder holding Database1.sdf made from the schema, image\ and image2\, as the working directory.</summary>
Public Module TestDatabase

    Public Function NewDatabase() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "wa8-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(strFolder, "image"))
        Directory.CreateDirectory(Path.Combine(strFolder, "image2"))
        Directory.SetCurrentDirectory(strFolder)
        Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database1.sql")))
        ' Today's backup is done, so no test meets the backup dialog unasked.
        Execute("UPDATE OptionData SET XInsertTime=@p0", DateTime.Now.ToString("yyyy\/MM\/dd"))
        Return strFolder
    End Function

    Private Function Open() As SqliteConnection
        Dim conn As New SqliteConnection("Data Source=" & Path.GetFullPath("./Database1.sdf") & ";")
        conn.Open()
        Return conn
    End Function

    Public Sub Execute(ByVal strSql As String, ParamArray values() As Object)
        Using conn As SqliteConnection = Open(), cmd As New SqliteCommand(strSql, conn)
            For I As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & I, values(I))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The rows of a query, each as its columns' text (NULL as Nothing).</summary>
    Public Function Rows(ByVal strSql As String, ParamArray values() As Object) As List(Of String())
        Dim result As New List(Of String())
        Using conn As SqliteConnection = Open(), cmd As New SqliteCommand(strSql, conn)
            For I As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & I, values(I))
            Next
            Using reader As SqliteDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As String
                    For I As Integer = 0 To reader.FieldCount - 1
                        row(I) = If(reader.IsDBNull(I), Nothing, Convert.ToString(reader.GetValue(I)))
                    Next
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function

    Public Sub AddCompany(ByVal strName As String, Optional ByVal strLink As String = "１[品名＋図番]")
        Execute("INSERT INTO CompanyData(XCompany,XLink,XPostNo,XAddress1,XAddress2,XAddress3,XTel,XFax,XMail,XCompanyS) VALUES(@p0,@p1,'100-0001','東京都','千代田区','1-1','03-0000-0000','03-0000-0001','a@example.jp',@p2)",
                strName, strLink, strName.Substring(0, 1))
    End Sub

    ''' <summary>
    ''' Runs action; each modal window it opens (a dialog or a MsgBox) is handed in turn to the next of
    ''' answers, which must close it. Returns the texts of the MsgBoxes met. Mono's 'Printing' status window,
    ''' which a print or preview shows only at times, is no dialog of the program's: it takes no answer.
    ''' Mono's message loop drops what a timer throws, so a failing answer's window is answered Cancel and the
    ''' failure is thrown here once action returns.
    ''' </summary>
    Public Function Answering(ByVal action As Action, ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim messages As New List(Of String)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim ticker As New Timer With {.Interval = 100}
        AddHandler ticker.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If known.Add(f) AndAlso f.GetType().DeclaringType IsNot GetType(PrintControllerWithStatusDialog) Then
                        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                        If text IsNot Nothing Then messages.Add(CStr(text.GetValue(f)))
                        Try
                            If pending.Count = 0 Then Throw New InvalidOperationException("no answer for " & f.Text)
                            pending.Dequeue()(f)
                        Catch ex As Exception
                            If failure Is Nothing Then failure = ExceptionDispatchInfo.Capture(ex)
                            f.DialogResult = DialogResult.Cancel
                        End Try
                    End If
                Next
            End Sub
        ticker.Start()
        Try
            action()
        Finally
            ticker.Stop()
        End Try
        If failure IsNot Nothing Then failure.Throw()
        Assert.Empty(pending)
        Return messages
    End Function

    ''' <summary>An answer that closes a MsgBox with Yes (or OK).</summary>
    Public ReadOnly Yes As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Yes
    Public ReadOnly No As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.No
    Public ReadOnly OK As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK

    ''' <summary>Calls a form's own event handler, private as the designer wires it.</summary>
    Public Sub Handle(ByVal target As Object, ByVal strHandler As String, Optional ByVal e As EventArgs = Nothing)
        target.GetType().GetMethod(strHandler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public) _
            .Invoke(target, New Object() {target, If(e, EventArgs.Empty)})
    End Sub

End Module
