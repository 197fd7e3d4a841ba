''' <summary>
''' Manages the image records of one company in the ImageData table of the local SQL Server Compact
''' file Database1.sdf, and keeps the image files in the image folder under strDirectory. Load lists
''' the company's rows in ListView1. The register, change and delete buttons alter the table and the
''' files, reload the list with the same query and set intImageCheck to 1. On closing, if
''' intImageCheck is 1, the form rebuilds X_frmMain2A's ListView1 from PartsData and looks up each
''' part's image in ImageData. Closing then always resets row 1 of EDitData. intfrmMain2ACheck picks
''' where the company comes from: X_frmMain's selection in mode 1, and sub-item 1 of X_frmMain2B's
''' selection in mode 2. Each handler's Catch appends a tagged line to logu.txt and shows the
''' message.
''' </summary>
Public Class frmImage
    ''' <summary>
    ''' Writer that each Catch block shares for appending to logu.txt. Every use opens it and closes
    ''' it again before the block ends.
    ''' </summary>
    Dim TextFile As System.IO.StreamWriter
    ''' <summary>
    ''' intImageCheck is the flag FormClosed reads to decide whether to rebuild X_frmMain2A's list.
    ''' Register, change and delete set it to 1 on success. Their duplicate-name checks also use it
    ''' as a found flag, so a rejected duplicate leaves it at 1 as well. intListviewCheck records
    ''' whether ListView1 had a selection at the last change: 1 if it did, 0 if not.
    ''' </summary>
    Dim intImageCheck, intListviewCheck As Integer

    ''' <summary>
    ''' The rebuild happens only when intImageCheck is 1. The EDitData reset runs on every close, so
    ''' closing without changes still releases the edit row.
    ''' </summary>
    Private Sub frmImage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyClass.FormClosed
        Cursor.Current = Cursors.WaitCursor
        Dim SqlCnn As New System.Data.SqlServerCe.SqlCeConnection

        Try

            Dim SqlCmd As System.Data.SqlServerCe.SqlCeCommand
            Dim SqlReader, SqlReader2 As System.Data.SqlServerCe.SqlCeDataReader
            Dim strDBPath As String
            Dim li As ListViewItem
            Dim intImageFound As Integer


            ' The path is resolved against the process's current directory, not the executable's
            ' folder, so the database is found only when the working directory holds
            ' Database1.sdf.
            strDBPath = System.IO.Path.GetFullPath("./Database1.sdf")

            If intImageCheck = 1 Then
                ' The sorter is assigned before the list is cleared and refilled, so the items
                ' added below come out ordered by sub-item 5, compared as text. The direction
                ' comes from ToolStripComboBox1.Text: "昇順" gives ascending and any other text
                ' gives descending.
                X_frmMain2A.ListView1.ListViewItemSorter = New ListViewItemComparer(5, X_frmMain2A.ToolStripComboBox1.Text)
                X_frmMain2A.ListView1.Items.Clear()

                SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
                SqlCnn.Open()

                ' In mode 1 every part of the company is listed. In mode 2 the first character of
                ' sub-item 12 of X_frmMain2B's selection chooses the filter. Full-width ３ filters
                ' by company and drawing number, ２ by company and parts, and １ by all three. Any
                ' other character leaves SqlCmd unset, so ExecuteReader below raises and the Catch
                ' runs. Empty text already raises in Substring.
                If intfrmMain2ACheck = 1 Then
                    SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@company ORDER BY XSave", SqlCnn)
                    SqlCmd.Parameters.AddWithValue("@company", X_frmMain.ListView1.SelectedItems(0).Text)
                ElseIf intfrmMain2ACheck = 2 Then
                    If X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "３" Then
                        SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@company AND XDrawno=@drawno ORDER BY XSave", SqlCnn)
                        SqlCmd.Parameters.AddWithValue("@company", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        SqlCmd.Parameters.AddWithValue("@drawno", X_frmMain2B.ListView1.SelectedItems(0).SubItems(3).Text)
                    ElseIf X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "２" Then
                        SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@company AND XParts=@parts ORDER BY XSave", SqlCnn)
                        SqlCmd.Parameters.AddWithValue("@company", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        SqlCmd.Parameters.AddWithValue("@parts", X_frmMain2B.ListView1.SelectedItems(0).SubItems(2).Text)
                    ElseIf X_frmMain2B.ListView1.SelectedItems(0).SubItems(12).Text.Substring(0, 1) = "１" Then
                        SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM PartsData WHERE XCompany=@company AND XParts=@parts AND XDrawno=@drawno ORDER BY XSave", SqlCnn)
                        SqlCmd.Parameters.AddWithValue("@company", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        SqlCmd.Parameters.AddWithValue("@parts", X_frmMain2B.ListView1.SelectedItems(0).SubItems(2).Text)
                        SqlCmd.Parameters.AddWithValue("@drawno", X_frmMain2B.ListView1.SelectedItems(0).SubItems(3).Text)
                    End If
                End If

                ' This outer reader stays open for the whole loop while a second command and
                ' reader run per row on the same connection.
                SqlReader = SqlCmd.ExecuteReader()

                Do While SqlReader.Read()
                    li = New ListViewItem()
                    ' The item text is column 8. Sub-items 1 to 7 copy columns 1 to 7 in order,
                    ' with DBNull shown as an empty string, so a sub-item's index equals its
                    ' source column. For example SubItems(5) holds column 5, the name used in the
                    ' image lookup below.
                    li.Text = SqlReader.GetInt32(8).ToString
                    If SqlReader.IsDBNull(1) = True Then
                        li.SubItems.Add("")
                    Else
                        li.SubItems.Add(SqlReader.GetString(1))
                    End If

                    If SqlReader.IsDBNull(2) = True Then
                        li.SubItems.Add("")
                    Else
                        li.SubItems.Add(SqlReader.GetString(2))
                    End If
                    If SqlReader.IsDBNull(3) = True Then
                        li.SubItems.Add("")
                    Else
                        li.SubItems.Add(SqlReader.GetString(3))
                    End If
                    If SqlReader.IsDBNull(4) = True Then
                        li.SubItems.Add("")
                    Else
                        li.SubItems.Add(SqlReader.GetString(4))
                    End If
                    If SqlReader.IsDBNull(5) = True Then
                        li.SubItems.Add("")
                    Else
                        li.SubItems.Add(SqlReader.GetString(5))
                    End If
                    If SqlReader.IsDBNull(6) = True Then
                        li.SubItems.Add("")
                    Else
                        li.SubItems.Add(SqlReader.GetString(6))
                    End If
                    If SqlReader.IsDBNull(7) = True Then
                        li.SubItems.Add("")
                    Else
                        li.SubItems.Add(SqlReader.GetString(7))
                    End If

                    ' Each part row looks up ImageData by the same company as the outer query and
                    ' by column 5 of the part as XName. A null column 5 is matched as an empty
                    ' name.
                    If intfrmMain2ACheck = 1 Then
                        SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company AND XName=@name", SqlCnn)
                        SqlCmd.Parameters.AddWithValue("@company", X_frmMain.ListView1.SelectedItems(0).Text)
                        SqlCmd.Parameters.AddWithValue("@name", If(SqlReader.IsDBNull(5), "", SqlReader.GetString(5)))
                    ElseIf intfrmMain2ACheck = 2 Then
                        SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company AND XName=@name", SqlCnn)
                        SqlCmd.Parameters.AddWithValue("@company", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                        SqlCmd.Parameters.AddWithValue("@name", If(SqlReader.IsDBNull(5), "", SqlReader.GetString(5)))
                    End If

                    ' This reader must be closed before the next outer row reassigns SqlCmd and
                    ' opens another one.
                    SqlReader2 = SqlCmd.ExecuteReader()

                    ' intImageFound says whether this row's name has an ImageData row. It is
                    ' cleared for each row, and intImageCheck keeps its changed-data meaning.
                    intImageFound = 0
                    ' Every matching ImageData row appends its column 3, the same value the image
                    ' list uses as the file path suffix. Register and change refuse a duplicate
                    ' name within a company, which normally keeps this to one sub-item.
                    Do While SqlReader2.Read()
                        li.SubItems.Add(SqlReader2.GetString(3))
                        intImageFound = 1
                    Loop
                    SqlReader2.Close()
                    ' The blank placeholder keeps the columns aligned when there is no image. With
                    ' one match, the item has its text, seven sub-items, the image sub-item 8 and
                    ' the marker sub-item 9.
                    If intImageFound = 0 Then
                        li.SubItems.Add("")
                    End If

                    ' The ● marker appears only when column 7 is non-null and non-empty. In VB a
                    ' string compared with Nothing is compared as an empty string, so "" also gets
                    ' a blank.
                    If SqlReader.IsDBNull(7) = True Then
                        li.SubItems.Add("")
                    Else
                        If SqlReader.GetString(7) <> Nothing Then
                            li.SubItems.Add("●")
                        Else
                            li.SubItems.Add("")
                        End If
                    End If

                    ' The tooltip shows column 1, with null shown as empty.
                    li.ToolTipText = If(SqlReader.IsDBNull(1), "", SqlReader.GetString(1))

                    X_frmMain2A.ListView1.Items.Add(li)

                Loop

                SqlCnn.Close()

                ' The refilled list has no selection, so the detail picture, the text and the
                ' stock change and delete menu items are cleared or disabled until a row is chosen
                ' again.
                X_frmMain2A.PictureBox1.ImageLocation = Nothing
                X_frmMain2A.PictureBox1.Image = Nothing
                X_frmMain2A.画像.Enabled = False
                X_frmMain2A.RichTextBox1.Text = Nothing
                X_frmMain2A.在庫変更UToolStripMenuItem.Enabled = False
                X_frmMain2A.在庫変更UToolStripMenuItem1.Enabled = False
                X_frmMain2A.在庫削除DToolStripMenuItem.Enabled = False
                X_frmMain2A.在庫削除DToolStripMenuItem1.Enabled = False
            End If

            ' On the refresh path the connection was closed above and is opened again here.
            ' Otherwise this is its first open.
            SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
            SqlCnn.Open()

            ' Runs on every close, after the optional refresh, and clears the edit flag and PC
            ' name in row 1. After an exception the Catch clears them.
            SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("UPDATE EDitData SET XEditCheck='0',XPcName='' WHERE XNo='1'", SqlCnn)
            SqlCmd.ExecuteNonQuery()

            SqlCnn.Close()
            SqlCnn.Dispose()

        Catch ex As Exception
            ' The log file is appended to if it exists. Otherwise it is first created empty, then
            ' appended. Both branches write a timestamp with the tag [画像1] and then the exception
            ' message.
            If System.IO.File.Exists(strDirectory & "\logu.txt") = True Then
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(strDirectory & "\logu.txt")
                TextFile.Close()
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            ' Close is also called when Open never succeeded, and closing a closed SqlCeConnection
            ' does nothing.
            SqlCnn.Close()
            ReleaseEditLock()

        End Try
        ' The cursor is restored whether or not an exception was caught.
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Fills ListView1 with the ImageData rows of the current company, ordered by XName. Register,
    ''' change and delete repeat this same fill after they modify the table.
    ''' </summary>
    Private Sub frmImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor


        ' On a primary screen at least 1680 pixels wide, the form font is enlarged to 14 points
        ' and keeps its face.
        If Screen.PrimaryScreen.Bounds.Width >= 1680 Then
            Me.Font = New System.Drawing.Font(Me.Font.Name, 14)
        End If

        Try

            Dim SqlCnn As New System.Data.SqlServerCe.SqlCeConnection
            Dim SqlCmd As System.Data.SqlServerCe.SqlCeCommand
            Dim SqlReader As System.Data.SqlServerCe.SqlCeDataReader
            Dim li As ListViewItem

            SqlCnn.ConnectionString = "Data Source=" & System.IO.Path.GetFullPath("./Database1.sdf") & ";"
            SqlCnn.Open()

            SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company ORDER BY XName", SqlCnn)
            ' The company is the one the stock list shows: frmMain's selection, or in mode 2 that of
            ' frmMain2B's selected delivery. The reloads after register, change and delete do the same.
            SqlCmd.Parameters.AddWithValue("@company", If(intfrmMain2ACheck = 2, X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text, X_frmMain.ListView1.SelectedItems(0).Text))

            SqlReader = SqlCmd.ExecuteReader()

            Do While SqlReader.Read()
                li = New ListViewItem()
                ' Item layout: the text is column 4, the number that later WHERE XAutono clauses
                ' and file names use. Sub-item 1 is column 2, the name. Sub-item 2 is column 3,
                ' the stored image path such as "\12.jpg". Sub-item 3 is column 1, the zero-padded
                ' number. GetString raises on a null column, and the Catch then logs it.
                li.Text = SqlReader.GetInt32(4).ToString
                li.SubItems.Add(SqlReader.GetString(2))
                li.SubItems.Add(SqlReader.GetString(3))
                li.SubItems.Add(SqlReader.GetString(1))
                li.ToolTipText = SqlReader.GetString(2)
                Me.ListView1.Items.Add(li)
            Loop

            SqlCnn.Close()

            SqlCnn.Dispose()

        Catch ex As Exception
            ' Same logging as on close, tagged [画像2]. The list keeps whatever rows were added
            ' before the failure.
            If System.IO.File.Exists(strDirectory & "\logu.txt") = True Then
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(strDirectory & "\logu.txt")
                TextFile.Close()
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")

        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ControlChars.Cr Then
            ' Enter moves focus forward to the next control that is a tab stop, searching nested
            ' containers and wrapping to the first control after the last.
            SelectNextControl(DirectCast(sender, Control), True, True, True, True)

            ' キーイベントを処理済みにする
            ' キーイベントがホストコントロールに渡さないようにする
            e.Handled = True
        End If

    End Sub


    Private Sub 参照_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 参照.Click
        ' The dialog starts in the user's Documents folder each time it opens.
        OpenFileDialog1.InitialDirectory = _
          Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Loading the chosen file into PictureBox1 while PictureBox2 keeps the stored image is
            ' what lets the change handler detect that a new file was picked.
            PictureBox1.ImageLocation = OpenFileDialog1.FileName

            ' ファイル名を表示
            TextBox1.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        ' Comparing the count with Nothing compares it with 0. With no selection, the pictures,
        ' both text boxes and the change and delete buttons are reset.
        If ListView1.SelectedItems.Count = Nothing Then
            PictureBox1.ImageLocation = Nothing
            PictureBox1.Image = Nothing
            PictureBox2.ImageLocation = Nothing
            PictureBox2.Image = Nothing
            TextBox1.Text = Nothing
            TextBox2.Text = Nothing
            変更.Enabled = False
            削除.Enabled = False
            intListviewCheck = 0
        Else
            If ListView1.SelectedItems.Count = 1 Then
                ' With exactly one selected item, both boxes load strDirectory & "\image" plus
                ' sub-item 2. For example "\12.jpg" gives strDirectory\image\12.jpg. PictureBox2
                ' holds the path of the stored file.
                PictureBox1.ImageLocation = strDirectory & "\image" & ListView1.SelectedItems(0).SubItems(2).Text
                PictureBox2.ImageLocation = strDirectory & "\image" & ListView1.SelectedItems(0).SubItems(2).Text
            Else
                ' With several items selected, no picture or name is shown, but change and delete
                ' stay enabled. Delete acts on every selected item, and change acts on the first.
                PictureBox1.ImageLocation = Nothing
                PictureBox1.Image = Nothing
                PictureBox2.ImageLocation = Nothing
                PictureBox2.Image = Nothing
            End If
            ' TextBox1 only ever shows a path picked through 参照, so it is cleared on any selection
            ' change.
            TextBox1.Text = Nothing
            If ListView1.SelectedItems.Count = 1 Then
                TextBox2.Text = ListView1.SelectedItems(0).SubItems(1).Text
            Else
                TextBox2.Text = Nothing
            End If
            変更.Enabled = True
            削除.Enabled = True
            intListviewCheck = 1
        End If

    End Sub

    ''' <summary>
    ''' Adds a new image record: it rejects a duplicate name, inserts a row, finds the row by its
    ''' null column 1, copies the file and fills the row in, then reloads the list.
    ''' </summary>
    Private Sub 登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登録.Click
        ' Or evaluates both sides. A blank or whitespace-only name fails the check because the
        ' trimmed text then equals an empty string.
        If PictureBox1.ImageLocation = Nothing Or TextBox2.Text.Trim = Nothing Then
            MsgBox("画像が未選択、または名称が未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If


        ' An existing image folder is required before anything is written, because the copy below
        ' targets it.
        If System.IO.Directory.Exists(strDirectory & "\image") = True Then
            'ディレクトリがある場合

        Else
            'ディレクトリがない場合
            MsgBox("登録に失敗しました。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If


        Cursor.Current = Cursors.WaitCursor
        Dim SqlCnn As New System.Data.SqlServerCe.SqlCeConnection

        Try

            Dim SqlCmd As System.Data.SqlServerCe.SqlCeCommand
            Dim SqlReader As System.Data.SqlServerCe.SqlCeDataReader
            Dim strDBPath As String
            Dim li As ListViewItem

            strDBPath = System.IO.Path.GetFullPath("./Database1.sdf")

            SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
            SqlCnn.Open()
            ' Names are compared after trimming, and they are unique per company only; the same
            ' name may exist for another company.
            If intfrmMain2ACheck = 1 Then
                SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company AND XName=@name", SqlCnn)
                SqlCmd.Parameters.AddWithValue("@company", X_frmMain.ListView1.SelectedItems(0).Text)
                SqlCmd.Parameters.AddWithValue("@name", TextBox2.Text.Trim)
            ElseIf intfrmMain2ACheck = 2 Then
                SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company AND XName=@name", SqlCnn)
                SqlCmd.Parameters.AddWithValue("@company", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                SqlCmd.Parameters.AddWithValue("@name", TextBox2.Text.Trim)
            End If

            SqlReader = SqlCmd.ExecuteReader()

            intImageCheck = 0
            Do While SqlReader.Read()

                intImageCheck = 1

            Loop

            ' The duplicate path closes the connection and restores the cursor itself, because
            ' Exit Sub skips the rest of the handler.
            If intImageCheck = 1 Then
                SqlCnn.Close()
                Cursor.Current = Cursors.Arrow
                MsgBox("重複しているので登録できません。", MsgBoxStyle.Exclamation, "メッセージ")
                Exit Sub
            End If

            If intfrmMain2ACheck = 1 Then
                ' Only XCompany is given, so the new row has column 1 null until the update below.
                ' Its number is read back later as column 4.
                SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ImageData(XCompany) VALUES(@company)", SqlCnn)
                SqlCmd.Parameters.AddWithValue("@company", X_frmMain.ListView1.SelectedItems(0).Text)
            ElseIf intfrmMain2ACheck = 2 Then
                SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ImageData(XCompany) VALUES(@company)", SqlCnn)
                SqlCmd.Parameters.AddWithValue("@company", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
            End If
            SqlCmd.ExecuteNonQuery()

            SqlCnn.Close()

            SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
            SqlCnn.Open()

            If intfrmMain2ACheck = 1 Then
                SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company", SqlCnn)
                SqlCmd.Parameters.AddWithValue("@company", X_frmMain.ListView1.SelectedItems(0).Text)
            ElseIf intfrmMain2ACheck = 2 Then
                SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company", SqlCnn)
                SqlCmd.Parameters.AddWithValue("@company", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
            End If
            SqlReader = SqlCmd.ExecuteReader()

            ' The newly inserted row is the one whose column 1 is still null. The image is copied
            ' as <number>.jpg, overwriting any file of that name.
            Do While SqlReader.Read()
                If SqlReader.IsDBNull(1) = True Then
                    IO.File.Copy(PictureBox1.ImageLocation.ToString, strDirectory & "\image\" & SqlReader.GetInt32(4).ToString & ".jpg", True)
                    ' For number 12, XNo becomes 68 zeros followed by "12", XImage becomes
                    ' "\12.jpg" and the file is image\12.jpg. The fixed width makes a text
                    ' comparison of XNo agree with numeric order.
                    SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("UPDATE ImageData SET XNo='" & SqlReader.GetInt32(4).ToString.PadLeft(70, "0"c) & "',XName=@name,XImage='\" & SqlReader.GetInt32(4).ToString & ".jpg' WHERE XAutono=" & SqlReader.GetInt32(4).ToString & "", SqlCnn)
                    SqlCmd.Parameters.AddWithValue("@name", TextBox2.Text.Trim)
                    SqlCmd.ExecuteNonQuery()
                End If
            Loop

            SqlCnn.Close()

            SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
            SqlCnn.Open()

            ' Reloads the list exactly as Load does, so the new row appears in its place by name.
            SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company ORDER BY XName", SqlCnn)
            SqlCmd.Parameters.AddWithValue("@company", If(intfrmMain2ACheck = 2, X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text, X_frmMain.ListView1.SelectedItems(0).Text))
            SqlReader = SqlCmd.ExecuteReader()

            ListView1.Items.Clear()
            Do While SqlReader.Read()
                li = New ListViewItem()
                li.Text = SqlReader.GetInt32(4).ToString
                li.SubItems.Add(SqlReader.GetString(2))
                li.SubItems.Add(SqlReader.GetString(3))
                li.SubItems.Add(SqlReader.GetString(1))
                li.ToolTipText = SqlReader.GetString(2)
                Me.ListView1.Items.Add(li)
            Loop

            SqlCnn.Close()

            SqlCnn.Dispose()

            ' The inputs are cleared and change and delete disabled because the rebuilt list has
            ' no selection.
            TextBox1.Text = Nothing
            TextBox2.Text = Nothing
            PictureBox1.ImageLocation = Nothing
            PictureBox1.Image = Nothing
            PictureBox2.ImageLocation = Nothing
            PictureBox2.Image = Nothing

            変更.Enabled = False
            削除.Enabled = False

            ' Marks the data as changed so closing this form rebuilds X_frmMain2A's list. Mode 2
            ' additionally sets intfrmMain2AInsetCheck to 1.
            intImageCheck = 1

            If intfrmMain2ACheck = 2 Then
                intfrmMain2AInsetCheck = 1
            End If

        Catch ex As Exception
            ' Logged with the tag [画像3]. The cleanup below then removes any row still without a
            ' number.
            If System.IO.File.Exists(strDirectory & "\logu.txt") = True Then
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(strDirectory & "\logu.txt")
                TextFile.Close()
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            ' A copy that failed leaves the row the insert made without number, name and image;
            ' it is deleted again.
            SqlCnn.Close()
            SqlCnn.Open()
            Dim SqlCmd2 As New System.Data.SqlServerCe.SqlCeCommand("DELETE FROM ImageData WHERE XNo IS NULL", SqlCnn)
            SqlCmd2.ExecuteNonQuery()
            SqlCnn.Close()

        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Renames the first selected record and optionally replaces its image file, keeping the same
    ''' number and file name.
    ''' </summary>
    Private Sub 変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 変更.Click
        ' With several items selected, TextBox2 and PictureBox1 are empty, so this check stops the
        ' change unless a file and a name were entered.
        If PictureBox1.ImageLocation = Nothing Or TextBox2.Text.Trim = Nothing Then
            MsgBox("画像が未選択、または名称が未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        If System.IO.Directory.Exists(strDirectory & "\image") = True Then
            'ディレクトリがある場合

        Else
            'ディレクトリがない場合
            MsgBox("変更に失敗しました。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim SqlCnn As New System.Data.SqlServerCe.SqlCeConnection

        Try

            Dim SqlCmd As System.Data.SqlServerCe.SqlCeCommand
            Dim SqlReader As System.Data.SqlServerCe.SqlCeDataReader
            Dim strDBPath As String
            Dim li As ListViewItem

            strDBPath = System.IO.Path.GetFullPath("./Database1.sdf")

            SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
            SqlCnn.Open()

            ' The duplicate check runs only when the trimmed name differs from the stored one, so
            ' saving under the same name with a new picture is allowed.
            If ListView1.SelectedItems(0).SubItems(1).Text <> TextBox2.Text.Trim Then
                If intfrmMain2ACheck = 1 Then
                    SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company AND XName=@name", SqlCnn)
                    SqlCmd.Parameters.AddWithValue("@company", X_frmMain.ListView1.SelectedItems(0).Text)
                    SqlCmd.Parameters.AddWithValue("@name", TextBox2.Text.Trim)
                ElseIf intfrmMain2ACheck = 2 Then
                    SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company AND XName=@name", SqlCnn)
                    SqlCmd.Parameters.AddWithValue("@company", X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text)
                    SqlCmd.Parameters.AddWithValue("@name", TextBox2.Text.Trim)
                End If

                SqlReader = SqlCmd.ExecuteReader()

                intImageCheck = 0
                Do While SqlReader.Read()
                    intImageCheck = 1
                Loop

                If intImageCheck = 1 Then
                    SqlCnn.Close()
                    Cursor.Current = Cursors.Arrow
                    MsgBox("重複しているので登録できません。", MsgBoxStyle.Exclamation, "メッセージ")
                    Exit Sub
                End If
            End If

            ' A file is copied only when a new file was browsed, which makes PictureBox1's path
            ' differ from PictureBox2's. Val turns the padded number back into its value, for
            ' example 68 zeros followed by "12" gives 12, so image\12.jpg is overwritten in place.
            If PictureBox1.ImageLocation.ToString <> PictureBox2.ImageLocation.ToString Then
                IO.File.Copy(PictureBox1.ImageLocation.ToString, strDirectory & "\image\" & Val(ListView1.SelectedItems(0).SubItems(3).Text) & ".jpg", True)
            End If
            ' The row is found by the item text, the column 4 number. XImage is rewritten to the
            ' same "\<number>.jpg", so only the name changes in the table.
            SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("UPDATE ImageData SET XName=@name,XImage='\" & Val(ListView1.SelectedItems(0).SubItems(3).Text) & ".jpg' WHERE XAutono=" & ListView1.SelectedItems(0).Text & "", SqlCnn)
            SqlCmd.Parameters.AddWithValue("@name", TextBox2.Text.Trim)
            SqlCmd.ExecuteNonQuery()

            SqlCnn.Close()

            SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
            SqlCnn.Open()

            SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company ORDER BY XName", SqlCnn)
            SqlCmd.Parameters.AddWithValue("@company", If(intfrmMain2ACheck = 2, X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text, X_frmMain.ListView1.SelectedItems(0).Text))
            SqlReader = SqlCmd.ExecuteReader()

            ListView1.Items.Clear()
            Do While SqlReader.Read()
                li = New ListViewItem()
                li.Text = SqlReader.GetInt32(4).ToString
                li.SubItems.Add(SqlReader.GetString(2))
                li.SubItems.Add(SqlReader.GetString(3))
                li.SubItems.Add(SqlReader.GetString(1))
                li.ToolTipText = SqlReader.GetString(2)
                Me.ListView1.Items.Add(li)
            Loop

            SqlCnn.Close()

            SqlCnn.Dispose()

            TextBox1.Text = Nothing
            TextBox2.Text = Nothing
            PictureBox1.ImageLocation = Nothing
            PictureBox1.Image = Nothing
            PictureBox2.ImageLocation = Nothing
            PictureBox2.Image = Nothing

            変更.Enabled = False
            削除.Enabled = False

            ' Marks the data as changed for the close handler, just as register does.
            intImageCheck = 1

            If intfrmMain2ACheck = 2 Then
                intfrmMain2AInsetCheck = 1
            End If

        Catch ex As Exception
            ' Logged with the tag [画像4]. The table and file stay as far as the failure left them.
            If System.IO.File.Exists(strDirectory & "\logu.txt") = True Then
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像4]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(strDirectory & "\logu.txt")
                TextFile.Close()
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像4]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            SqlCnn.Close()

        End Try

        Cursor.Current = Cursors.Arrow


    End Sub

    ''' <summary>
    ''' Deletes every selected record and its image file after a confirmation, then reloads the
    ''' list.
    ''' </summary>
    Private Sub 削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除.Click

        If System.IO.Directory.Exists(strDirectory & "\image") = True Then
            'ディレクトリがある場合

        Else
            'ディレクトリがない場合
            MsgBox("削除に失敗しました。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' The connection is created only after the user confirms, so the Catch tests it for
        ' Nothing before closing it.
        Dim SqlCnn As System.Data.SqlServerCe.SqlCeConnection

        Try

            Dim SqlCmd As System.Data.SqlServerCe.SqlCeCommand
            Dim SqlReader As System.Data.SqlServerCe.SqlCeDataReader
            Dim strDBPath As String
            Dim inti As Integer
            Dim msgResult As MsgBoxResult
            Dim li As ListViewItem

            msgResult = Nothing
            ' One selected item is named in the question. Several are counted instead, for example
            ' "これらの3個のレコード…".
            If ListView1.SelectedItems.Count = 1 Then
                msgResult = MsgBox(ListView1.SelectedItems(0).SubItems(1).Text & "を削除してもよろしいですか？", MsgBoxStyle.YesNo, "メッセージ")
            Else
                msgResult = MsgBox("これらの" & ListView1.SelectedItems.Count & "個のレコードを削除してもよろしいですか？", MsgBoxStyle.YesNo, "メッセージ")
            End If

            ' Yes falls through to the deletion, and No restores the cursor and leaves.
            If msgResult = MsgBoxResult.Yes Then
            ElseIf msgResult = MsgBoxResult.No Then
                Cursor.Current = Cursors.Arrow
                Exit Sub
            End If

            strDBPath = System.IO.Path.GetFullPath("./Database1.sdf")

            SqlCnn = New System.Data.SqlServerCe.SqlCeConnection

            SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
            SqlCnn.Open()

            inti = 1
            ' SelectedItems is zero-based, hence inti - 1. Each file and row is removed at once,
            ' so an exception part way leaves the earlier items deleted. File.Delete does not
            ' raise for a file that is already missing.
            For inti = 1 To ListView1.SelectedItems.Count
                IO.File.Delete(strDirectory & "\image" & ListView1.SelectedItems(inti - 1).SubItems(2).Text)
                SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("DELETE FROM ImageData  WHERE XAutono=" & ListView1.SelectedItems(inti - 1).Text & "", SqlCnn)
                SqlCmd.ExecuteNonQuery()
            Next

            SqlCnn.Close()

            SqlCnn.ConnectionString = "Data Source=" & strDBPath & ";"
            SqlCnn.Open()

            ' The list is rebuilt from the table, which also drops the deleted items from the
            ' selection.
            SqlCmd = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ImageData WHERE XCompany=@company ORDER BY XName", SqlCnn)
            SqlCmd.Parameters.AddWithValue("@company", If(intfrmMain2ACheck = 2, X_frmMain2B.ListView1.SelectedItems(0).SubItems(1).Text, X_frmMain.ListView1.SelectedItems(0).Text))
            SqlReader = SqlCmd.ExecuteReader()

            ListView1.Items.Clear()
            Do While SqlReader.Read()
                li = New ListViewItem()
                li.Text = SqlReader.GetInt32(4).ToString
                li.SubItems.Add(SqlReader.GetString(2))
                li.SubItems.Add(SqlReader.GetString(3))
                li.SubItems.Add(SqlReader.GetString(1))
                li.ToolTipText = SqlReader.GetString(2)
                Me.ListView1.Items.Add(li)
            Loop

            SqlCnn.Close()

            SqlCnn.Dispose()

            TextBox1.Text = Nothing
            TextBox2.Text = Nothing
            PictureBox1.ImageLocation = Nothing
            PictureBox1.Image = Nothing
            PictureBox2.ImageLocation = Nothing
            PictureBox2.Image = Nothing

            変更.Enabled = False
            削除.Enabled = False

            ' Marks the data as changed for the close handler, just as register and change do.
            intImageCheck = 1

            If intfrmMain2ACheck = 2 Then
                intfrmMain2AInsetCheck = 1
            End If

        Catch ex As Exception
            ' Logged with the tag [画像5].
            If System.IO.File.Exists(strDirectory & "\logu.txt") = True Then
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像5]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(strDirectory & "\logu.txt")
                TextFile.Close()
                TextFile = System.IO.File.AppendText(strDirectory & "\logu.txt")
                TextFile.WriteLine(System.DateTime.Now.ToString() & "[画像5]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            If SqlCnn IsNot Nothing Then SqlCnn.Close()

        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        ' Closing raises FormClosed, which rebuilds X_frmMain2A's list if needed and resets the
        ' edit row.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Comparer used by the close handler to order X_frmMain2A's ListView1 by one sub-item in a
    ''' chosen direction.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        Private _column As Integer
        Private _order As SortOrder

        ''' <summary>
        ''' Only the exact text "昇順" gives ascending. Any other text, including empty, sorts
        ''' descending.
        ''' </summary>
        Public Sub New(ByVal col As Integer, ByVal strChecked As String)
            _column = col
            If strChecked = "昇順" Then
                _order = SortOrder.Ascending
            Else
                _order = SortOrder.Descending
            End If
        End Sub

        ''' <summary>
        ''' Returns a negative, zero or positive value. Column 6 is parsed as dates, and text that
        ''' is not a date raises FormatException. Columns 1 to 5, 7 and 8 use String.Compare with
        ''' the current culture. Column 0 subtracts the parsed integers. Any other column compares
        ''' as equal.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
            Implements IComparer.Compare

            Dim result As Integer = 0

            ' 比較するListViewItemを取得する
            Dim itemx As ListViewItem = DirectCast(x, ListViewItem)
            Dim itemy As ListViewItem = DirectCast(y, ListViewItem)

            ' 列番号によって、比較に使うプロパティを切り替える
            If Me._column = 6 Then
                result = DateTime.Compare( _
                    DateTime.Parse(itemx.SubItems(Me._column).Text), _
                    DateTime.Parse(itemy.SubItems(Me._column).Text))
            ElseIf Me._column = 1 Or Me._column = 2 Or Me._column = 3 Or Me._column = 4 Or Me._column = 5 Or Me._column = 7 Or Me._column = 8 Then
                result = String.Compare( _
                    itemx.SubItems(Me._column).Text, _
                    itemy.SubItems(Me._column).Text)
            ElseIf Me._column = 0 Then
                ' For example "12" against "5" gives 7, so 12 sorts after 5 in ascending order.
                ' Both texts must parse as integers or Integer.Parse raises.
                result = Integer.Parse(itemx.SubItems(Me._column).Text) - Integer.Parse(itemy.SubItems(Me._column).Text)
            End If

            ' 逆順のときは結果を-1倍する
            If Me._order = System.Windows.Forms.SortOrder.Descending Then
                ' Descending negates the result, so the 7 above becomes -7 and 12 sorts before 5.
                ' SortOrder.None makes every pair equal.
                result = 0 - result
            ElseIf Me._order = System.Windows.Forms.SortOrder.None Then
                result = 0
            End If

            Return result
        End Function 'IComparer.Compare
    End Class

End Class
