Imports System.Drawing
Imports System.Drawing.Printing
Imports OfficeOpenXml

Public Class FloatingWindowTests
    <Fact>
    Public Sub ALongGridPrintsOnSeveralPagesThenStops()
        Dim g As New DataGridView
        g.Columns.Add("a", "A")
        g.Columns.Add("b", "B")
        ' Two hundred rows are too many to fit on one 1100-unit page.
        For i As Integer = 1 To 200
            g.Rows.Add(i, i * 2)
        Next
        Dim doc As New PrintDocument
        doc.DefaultPageSettings.PaperSize = New PaperSize("Letter", 850, 1100)
        doc.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)
        Dim p As New DataGridViewPrinter(g, doc, False, True, "Title", New Font("Tahoma", 18, FontStyle.Bold), Color.Black, True, False)
        Dim pages As Integer = 0
        ' Each call draws one page onto a page-sized bitmap; DrawDataGridView returns True while
        ' more pages remain.
        Using bmp As New Bitmap(850, 1100), gr = Graphics.FromImage(bmp)
            Do
                pages += 1
            Loop While p.DrawDataGridView(gr) And pages < 100
        End Using
        ' Only a range is checked, since the exact page count depends on font and row heights.
        Assert.InRange(pages, 2, 20)
    End Sub

    <Fact>
    Public Sub FloatedTabExportsAWorkbookWithItsValues()
        Dim f As frmMain = Demo.MainWindow()
        f.Show()
        f.TabControl1.SelectedIndex = 0
        ' FloatTab moves the selected tab, index 0 or Make Table, out of the main window and into
        ' a new window.
        Dim fw = f.FloatTab()
        Assert.DoesNotContain("Make Table", f.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        ' The tab that is selected in the main window after the move is visible.
        Assert.True(f.TabControl1.SelectedTab.Visible)
        Dim t As TabContent = fw.TabControl1.SelectedTab
        Assert.Equal("Make Table", t.Text)
        Dim path = IO.Path.Combine(IO.Path.GetTempPath, "export" & Now.Ticks & ".xlsx")
        ' ToolStripButton3 exports the floated tab's grid; the save dialog is answered with the
        ' path.
        Modal.WhileModal(Sub(box) Modal.ChooseFile(box, path), Sub() fw.ToolStripButton3.PerformClick())
        Using pk As New ExcelPackage(New IO.FileInfo(path))
            Dim ws = pk.Workbook.Worksheets("Make Table")
            ' The worksheet is named after the tab: column headers go across row 1 from column 2
            ' and row headers down column 1 from row 2, so the data begin at cell (2,2).
            Assert.Equal(t.dgvnn.Columns(0).HeaderText, ws.Cells(1, 2).Value)
            Assert.Equal(t.dgvnn.Rows(0).HeaderCell.Value, ws.Cells(2, 1).Value)
            Assert.Equal(376.0, CDbl(ws.Cells(2, 2).Value), 6)
        End Using
        fw.Close()
    End Sub
End Class
