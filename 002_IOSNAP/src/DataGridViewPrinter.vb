Imports System.Drawing.Printing

''' <summary>
''' Prints a DataGridView page by page inside the document's margins: an optional title, then the
''' column headers and, down the left, the row headers, with the cells as the grid shows them.
''' Rows that do not fit go to the next page; with paging, columns that do not fit go to later
''' pages too (otherwise, or with stretch, they are scaled to the page width).
''' </summary>
Public Class DataGridViewPrinter
    Private grid As DataGridView
    Private doc As PrintDocument
    Private centerOnPage, withTitle, withPaging, stretch As Boolean
    Private titleText As String
    Private titleFont As Font
    Private titleColor As Color
    Private rowStart As Integer = 0
    Private colStart As Integer = 0
    Private cellFormat As New StringFormat(StringFormatFlags.NoWrap)

    Public Sub New(ByVal dgv As DataGridView, ByVal document As PrintDocument, ByVal _centerOnPage As Boolean, ByVal _withTitle As Boolean,
                   ByVal _titleText As String, ByVal _titleFont As Font, ByVal _titleColor As Color, ByVal _withPaging As Boolean, ByVal _stretch As Boolean)
        grid = dgv : doc = document
        centerOnPage = _centerOnPage : withTitle = _withTitle : titleText = _titleText
        titleFont = _titleFont : titleColor = _titleColor : withPaging = _withPaging : stretch = _stretch
    End Sub

    ''' <summary>
    ''' Draws one page; True while pages remain.
    ''' </summary>
    Public Function DrawDataGridView(ByVal g As Graphics) As Boolean
        ' Drawn in points, the unit in which every print surface places and measures text alike;
        ' the page's hundredths of an inch, and the grid's pixels taken as such, are scaled by k.
        g.PageUnit = GraphicsUnit.Point
        Const k As Single = 0.72F
        Dim m As Margins = doc.DefaultPageSettings.Margins
        Dim b As Rectangle = doc.DefaultPageSettings.Bounds
        Dim left As Single = m.Left * k, top As Single = m.Top * k
        Dim width As Single = b.Width - m.Left - m.Right, bottom As Single = (b.Height - m.Bottom) * k
        Dim font As Font = grid.Font
        Dim rh As Single = g.MeasureString("0", font).Height + 4
        If withTitle Then
            g.DrawString(titleText, titleFont, New SolidBrush(titleColor), left, top)
            top += g.MeasureString(titleText, titleFont).Height + 4
        End If
        Dim hw As Single = grid.RowHeadersWidth
        Dim scale As Single = k
        Dim cols As New List(Of Integer)
        Dim used As Single = hw
        For c As Integer = colStart To grid.ColumnCount - 1
            If withPaging And Not stretch And cols.Count > 0 And used + grid.Columns(c).Width > width Then Exit For
            cols.Add(c)
            used += grid.Columns(c).Width
        Next
        If stretch Or Not withPaging Then scale = k * width / used
        If centerOnPage And used * scale < width * k Then left += (width * k - used * scale) / 2
        Dim y As Single = top
        Dim x As Single = left + hw * scale
        For Each c As Integer In cols
            cell(g, grid.Columns(c).HeaderText, x, y, grid.Columns(c).Width * scale, rh, font)
            x += grid.Columns(c).Width * scale
        Next
        y += rh
        Dim r As Integer = rowStart
        While r < grid.RowCount AndAlso (y + rh <= bottom Or r = rowStart)
            cell(g, CStr(grid.Rows(r).HeaderCell.Value), left, y, hw * scale, rh, font)
            x = left + hw * scale
            For Each c As Integer In cols
                cell(g, grid.Rows(r).Cells(c).FormattedValue, x, y, grid.Columns(c).Width * scale, rh, font)
                x += grid.Columns(c).Width * scale
            Next
            y += rh
            r += 1
        End While
        If r < grid.RowCount Then
            rowStart = r
            Return True
        End If
        rowStart = 0
        colStart = If(cols.Count > 0, cols(cols.Count - 1) + 1, grid.ColumnCount)
        If colStart < grid.ColumnCount Then Return True
        colStart = 0
        Return False
    End Function

    Private Sub cell(ByVal g As Graphics, ByVal s As String, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal f As Font)
        g.DrawRectangle(Pens.Gray, x, y, w, h)
        g.DrawString(s, f, Brushes.Black, New RectangleF(x + 1, y + 2, w - 2, h - 2), cellFormat)
    End Sub
End Class
