Option Strict Off
Imports System.Drawing.Printing

Public Class FrmIndiceAumento

    Protected objIndiceAumento As New dbIndiceAumento

    Private Sub FrmIndiceAumento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objIndiceAumento.AlimentaSistema()
        objIndiceAumento.Limpar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.PictureCarregando.Visible = True
        objIndiceAumento.consulta(CmbSistema.SelectedValue, TxtExercicioAnterior.Text, TxtExercicioAtual.Text, ChFinanceiro.Checked)
        PictureCarregando.Visible = False
    End Sub

    ''' <summary>
    ''' Describes one printed page: the block of grid columns and rows it covers.
    ''' </summary>
    Private Structure pageDetails
        Public columns As Integer
        Public rows As Integer
        Public startCol, startRow As Integer
    End Structure

    ''' <summary>
    ''' Keyed by page number in print order, starting at 0.
    ''' </summary>
    Dim pages As Dictionary(Of Integer, pageDetails)
    Dim maxPagesWide, maxPagesTall As Integer
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' We want the full page printing...this will turn off the hardware margins
        PrintDocument1.OriginAtMargins = True
        ' With OriginAtMargins and zero margins, drawing coordinates start at the page corner. The
        ' 20 offsets below are the only margins.
        PrintDocument1.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

        pages = New Dictionary(Of Integer, pageDetails)
        ' For example, a printable width of 827 gives 787. This leaves 20 on each side, matching
        ' the 20 offset of printArea.
        Dim width As Integer = CInt(PrintDocument1.DefaultPageSettings.PrintableArea.Width) - 40 ' Allows space for margins 
        Dim height As Integer = CInt(PrintDocument1.DefaultPageSettings.PrintableArea.Height) - 40 - Label5.Height ' margins and title for EVERY page

        Dim currentPage As Integer = 0
        pages.Add(currentPage, New pageDetails())
        Dim currentCols As Integer = 0
        Dim currentWidth As Integer = GridItens.RowHeadersWidth ' Make room for the row headers
        For col As Integer = 0 To GridItens.Columns.Count - 1
            ' The test is strict, so a column that exactly reaches the width starts a new page.
            If currentWidth + GridItens.Columns(col).Width < width Then ' Column fits!
                currentWidth += GridItens.Columns(col).Width
                currentCols += 1
            Else ' Needs a new page
                ' Closes the current page with the columns counted so far, keeping its start
                ' column.
                pages(currentPage) = New pageDetails() With {.columns = currentCols, .rows = 0, .startCol = pages(currentPage).startCol}
                currentWidth = GridItens.RowHeadersWidth + GridItens.Columns(col).Width
                currentCols = 1
                currentPage += 1
                pages.Add(currentPage, New pageDetails() With {.startCol = col})
            End If

            ' Do the last page in the column set
            If col = GridItens.Columns.Count - 1 Then
                ' A column set that never overflowed still has columns = 0 here. This includes
                ' page 0 when every column fits, so it gets the running count.
                If pages(currentPage).Columns = 0 Then
                    ' This is the last column
                    pages(currentPage) = New pageDetails With {.columns = currentCols, .rows = 0, .startCol = pages(currentPage).startCol}
                End If
            End If
        Next

        ' How many pages wide is this document?
        maxPagesWide = pages.Keys.Max + 1

        ' Now, do the rows

        currentPage = 0
        Dim currentRows As Integer = 0
        Dim currentHeight As Integer = GridItens.ColumnHeadersHeight
        For row As Integer = 0 To GridItens.Rows.Count - 2
            If currentHeight + GridItens.Rows(row).Height < height Then ' Row fits!
                currentHeight += GridItens.Rows(row).Height
                currentRows += 1
            Else ' Needs a new page
                ' set the row count for all horiz pages                
                pages(currentPage) = New pageDetails() With {.columns = pages(currentPage).columns, .rows = currentRows, .startCol = pages(currentPage).startCol, .startRow = pages(currentPage).startRow}
                ' Reset the verticle page starting row value
                For current As Integer = 1 To maxPagesWide - 1
                    ' The other pages of the closing band take the same row count and the band's
                    ' starting row from its leftmost page.
                    pages(currentPage + current) = New pageDetails() With {.columns = pages(currentPage + current).columns, .rows = currentRows, .startCol = pages(currentPage + current).startCol, .startRow = pages(currentPage).startRow}
                Next

                ' Keys are row-major: key = band * maxPagesWide + column set. For example, with 2
                ' pages wide, the third band of rows starts at key 4.
                currentPage += maxPagesWide ' Make a new row
                For current As Integer = 0 To maxPagesWide - 1
                    ' Each new band copies its column split from the first band, so every band has
                    ' the same columns in the same order.
                    pages.Add(currentPage + current, New pageDetails() With {.columns = pages(current).columns, .rows = 0, .startCol = pages(current).startCol, .startRow = row})
                Next
                currentHeight = GridItens.ColumnHeadersHeight + GridItens.Rows(row).Height
                currentRows = 1
            End If

            ' Do the last page in the row set
            If row = GridItens.Rows.Count - 2 Then
                For current As Integer = 0 To maxPagesWide - 1
                    ' Pages in the last band still have rows = 0 until this point, so they take
                    ' the rows counted since the last break.
                    If pages(currentPage + current).rows = 0 Then
                        ' Only one column of data
                        pages(currentPage + current) = New pageDetails() With {.columns = pages(currentPage + current).columns, .rows = currentRows, .startCol = pages(currentPage + current).startCol, .startRow = pages(currentPage + current).startRow}
                    End If
                Next
            End If
        Next

        ' How many pages tall is this document?
        maxPagesTall = pages.Count \ maxPagesWide

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' We'll print our header at the top of every page...
        Dim printArea As New Rectangle(20, 20, CInt(PrintDocument1.DefaultPageSettings.PrintableArea.Width), Label5.Height)
        Dim stringFormat As New StringFormat()
        'Center the text...
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        e.Graphics.DrawString(Label5.Text, Label5.Font, Brushes.Black, printArea, stringFormat)
        ' Reset
        stringFormat.Alignment = StringAlignment.Near


        Dim X As Integer = 20
        Dim Y As Integer = printArea.Bottom

        ' Index of the next page to print. Static, so it survives between PrintPage calls; it is
        ' reset to 0 after the last page so a later preview or print starts again from the first
        ' page.
        Static al As Integer = 0

        For i As Integer = al To pages.Count - 1

            Dim bounds As New Rectangle(X, Y, GridItens.RowHeadersWidth, GridItens.ColumnHeadersHeight)

            ' Fill the Row Header of the column that we are starting on...
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, bounds)
            e.Graphics.DrawRectangle(Pens.Black, bounds)
            ' Move over and get ready to print the ColumnHeaders...
            Y += GridItens.ColumnHeadersHeight

            For row As Integer = pages(i).startRow To pages(i).startRow + pages(i).rows - 1
                bounds = New Rectangle(X, Y, GridItens.RowHeadersWidth, GridItens.Rows(row).Height)
                ' Fill the RowHeader and drop down to the ItemRow
                e.Graphics.FillRectangle(SystemBrushes.ControlLight, bounds)
                e.Graphics.DrawRectangle(Pens.Black, bounds)

                ' With Option Strict Off, the Integer 0 is converted to the string "0".
                If GridItens.Rows(row).HeaderCell.Value = Nothing Then
                    e.Graphics.DrawString(0, GridItens.Font, Brushes.Black, bounds, stringFormat)
                Else
                    e.Graphics.DrawString(GridItens.Rows(row).HeaderCell.Value.ToString, GridItens.Font, Brushes.Black, bounds, stringFormat)
                End If
                Y += GridItens.Rows(row).Height
            Next
            X += bounds.Width
            Y = printArea.Bottom

            For col As Integer = pages(i).StartCol To pages(i).StartCol + pages(i).Columns - 1
                bounds = New Rectangle(X, Y, GridItens.Columns(col).Width, GridItens.ColumnHeadersHeight)

                e.Graphics.FillRectangle(SystemBrushes.ControlLight, bounds)
                e.Graphics.DrawRectangle(Pens.Black, bounds)
                e.Graphics.DrawString(GridItens.Columns(col).HeaderCell.Value.ToString, GridItens.Font, Brushes.Black, bounds, stringFormat)

                X += GridItens.Columns(col).Width
            Next
            Y = printArea.Bottom + GridItens.ColumnHeadersHeight

            For row As Integer = pages(i).startRow To pages(i).startRow + pages(i).rows - 1
                X = 20 + GridItens.RowHeadersWidth
                For col As Integer = pages(i).StartCol To pages(i).StartCol + pages(i).Columns - 1
                    bounds = New Rectangle(X, Y, GridItens.Columns(col).Width, GridItens.Rows(row).Height)

                    ' Print the Item for this column
                    e.Graphics.DrawRectangle(Pens.Black, bounds)
                    ' Every printed cell needs a non-Nothing value, because ToString is called on
                    ' it.
                    e.Graphics.DrawString(GridItens.Item(col, row).Value.ToString, GridItens.Font, Brushes.Black, bounds, stringFormat)
                    X += GridItens.Columns(col).Width
                Next
                Y += GridItens.Rows(row).Height
            Next
            ' break after last page
            If (i <> pages.Count - 1) Then
                al = i + 1
                ' One page is drawn per event. HasMorePages makes PrintDocument raise PrintPage
                ' again, and the loop then resumes at al.
                e.HasMorePages = True
                Exit Sub
            Else
                al = 0
            End If
        Next
    End Sub

    Private Sub BtRequerimento_Click(sender As Object, e As EventArgs) Handles BtRequerimento.Click
        Dim preview As New PrintPreviewDialog()
        ' PrintPage draws Label5.Text on every page, so the title must be set before the preview
        ' renders.
        Label5.Text = "Conferência Índice de Aumento - " & Me.TxtExercicioAnterior.Text & " - " & Me.TxtExercicioAtual.Text
        preview.Document = PrintDocument1
        preview.WindowState = FormWindowState.Maximized
        preview.ShowDialog()

    End Sub
End Class
