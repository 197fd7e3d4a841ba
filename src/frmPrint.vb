Imports System.Drawing.Printing

''' <summary>
''' 印刷: a preview of a list's rows under its visible columns' headers, and 印刷 to the default
''' printer. The caller sets PrintListView and intSkipColumn before ShowDialog; without PrintListView
''' it prints X_frmMain2B.ListView1's rows chosen by intDeriveryPrintCheck.
''' </summary>
Public Class frmPrint

    ''' <summary>The list whose rows are all printed; Nothing prints frmMain2B's delivery list by intDeriveryPrintCheck.</summary>
    Public PrintListView As ListView
    ''' <summary>A column left out of the print, -1 for none. Columns of width 0 are hidden and never printed.</summary>
    Public intSkipColumn As Integer = -1

    ''' <summary>One printed line, in the page's 1/100 inch.</summary>
    Const intLineHeight As Integer = 16
    Dim lstPages As List(Of List(Of String()))
    Dim intPage As Integer

    Private Function PrintedList() As ListView
        Return If(PrintListView, X_frmMain2B.ListView1)
    End Function

    Private Function PrintedColumns() As List(Of Integer)
        Dim lstColumns As New List(Of Integer)
        For Each col As ColumnHeader In PrintedList().Columns
            If col.Width > 0 And col.Index <> intSkipColumn Then lstColumns.Add(col.Index)
        Next
        Return lstColumns
    End Function

    ''' <summary>
    ''' The rows each page holds, as the texts of the printed columns. Of frmMain2B's list they are the
    ''' rows of the colour intDeriveryPrintCheck asks for (0 all, 1 red, 2 yellow, 3 red and yellow),
    ''' as the list shows them, since the colour keys change a row's colour.
    ''' </summary>
    Friend Function PageRows() As List(Of List(Of String()))
        Dim pgs As PageSettings = PrintDocument1.DefaultPageSettings
        ' Two lines of each page go to the title and the headers.
        Dim intRows As Integer = (pgs.Bounds.Height - pgs.Margins.Top - pgs.Margins.Bottom) \ intLineHeight - 2
        Dim lstColumns As List(Of Integer) = PrintedColumns()
        Dim lstResult As New List(Of List(Of String()))
        lstResult.Add(New List(Of String()))
        For Each item As ListViewItem In PrintedList().Items
            Dim blnRed As Boolean = item.BackColor = Color.Red
            Dim blnYellow As Boolean = item.BackColor = Color.Yellow
            If PrintListView IsNot Nothing Or intDeriveryPrintCheck = 0 Or (intDeriveryPrintCheck = 1 And blnRed) _
                Or (intDeriveryPrintCheck = 2 And blnYellow) Or (intDeriveryPrintCheck = 3 And (blnRed Or blnYellow)) Then
                Dim strCells(lstColumns.Count - 1) As String
                For I As Integer = 0 To lstColumns.Count - 1
                    strCells(I) = If(lstColumns(I) < item.SubItems.Count, item.SubItems(lstColumns(I)).Text, "")
                Next
                If lstResult(lstResult.Count - 1).Count = intRows Then lstResult.Add(New List(Of String()))
                lstResult(lstResult.Count - 1).Add(strCells)
            End If
        Next
        Return lstResult
    End Function

    Private Sub frmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            PrintDocument1.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)
            PrintPreviewControl1.Document = PrintDocument1
        Catch ex As Exception
            WriteLog("印刷1", ex)
        End Try
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        lstPages = PageRows()
        intPage = 0
    End Sub

    ''' <summary>
    ''' One page: the list's window title, the date and the page number, the headers, then the page's
    ''' rows, each column as wide on paper as in the list, scaled to the page, its text cut to fit.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim lv As ListView = PrintedList()
        Dim lstColumns As List(Of Integer) = PrintedColumns()
        Dim strHeaders(lstColumns.Count - 1) As String
        Dim sngWidth As Single = 0
        For I As Integer = 0 To lstColumns.Count - 1
            strHeaders(I) = lv.Columns(lstColumns(I)).Text
            sngWidth += lv.Columns(lstColumns(I)).Width
        Next
        Dim lstLines As New List(Of String())
        lstLines.Add(strHeaders)
        lstLines.AddRange(lstPages(intPage))
        ' The page is drawn on a 200 dpi picture that then fills the margins: Mono's printer and
        ' preview misplace text drawn in their own units, but not pictures.
        Using bmp As New Bitmap(e.MarginBounds.Width * 2, e.MarginBounds.Height * 2)
            bmp.SetResolution(200, 200)
            Using g As Graphics = Graphics.FromImage(bmp), fnt As New Font(lv.Font.Name, 8)
                g.Clear(Color.White)
                g.PageUnit = GraphicsUnit.Pixel
                Dim sngScale As Single = bmp.Width / Math.Max(sngWidth, 1)
                Dim sngLine As Single = intLineHeight * 2
                Dim sngY As Single = 0
                g.DrawString(lv.FindForm().Text & "  " & Date.Now.ToString("yyyy/MM/dd") & "  " & (intPage + 1) & "/" & lstPages.Count,
                             fnt, Brushes.Black, 0, sngY)
                For Each strCells As String() In lstLines
                    sngY += sngLine
                    Dim sngX As Single = 0
                    For I As Integer = 0 To lstColumns.Count - 1
                        Dim sngCell As Single = lv.Columns(lstColumns(I)).Width * sngScale
                        Dim strText As String = strCells(I)
                        While strText <> "" AndAlso g.MeasureString(strText, fnt).Width > sngCell
                            strText = strText.Substring(0, strText.Length - 1)
                        End While
                        g.DrawString(strText, fnt, Brushes.Black, sngX, sngY)
                        sngX += sngCell
                    Next
                    If strCells Is strHeaders Then g.DrawLine(Pens.Black, 0, sngY + sngLine - 2, bmp.Width, sngY + sngLine - 2)
                Next
            End Using
            e.Graphics.DrawImage(bmp, e.MarginBounds)
        End Using
        intPage += 1
        e.HasMorePages = intPage < lstPages.Count
    End Sub

    ''' <summary>The preview leaves its own controller on the document, so printing sets the printer's back.</summary>
    Private Sub 印刷_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷.Click
        Try
            PrintDocument1.PrintController = New StandardPrintController
            PrintDocument1.Print()
            Me.Close()
        Catch ex As Exception
            WriteLog("印刷2", ex)
        End Try
    End Sub

    Private Sub 閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じる.Click
        Me.Close()
    End Sub

End Class
