' Shows tabbed data grids in a window sized to half the screen's working area, and lets the user
' print or export the grid of the selected tab. Printing starts from a fresh PrintDocument.
' SetupThePrinting then attaches the page handler, asks for a printer and builds a
' DataGridViewPrinter, whose DrawDataGridView paints each page. Export copies the selected tab's
' headers and cells into a new Excel workbook through COM automation and saves it to a path the
' user picks.
Imports System.Drawing.Printing

Public Class FloatingWindow
    Dim DispDat As DispData
    Dim options As ViewOptions = New ViewOptions


    ''' <summary>
    ''' Halves each dimension of the working area, so a 1920 by 1040 area gives a 960 by 520 window.
    ''' </summary>
    Private Sub FloatingWindow_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim gWidth = My.Computer.Screen.WorkingArea.Size.Width
        Dim hHeight = My.Computer.Screen.WorkingArea.Size.Height
        Me.Width = CInt(gWidth * 0.5)
        Me.Height = CInt(hHeight * 0.5)
    End Sub

    Private Sub dgv2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv2.CellContentClick

    End Sub

    Private Sub miPrint_Click(sender As Object, e As EventArgs)
        MyPrintDocument = New Drawing.Printing.PrintDocument
        If SetupThePrinting() Then
            MyPrintDocument.Print()
        End If
    End Sub

    Private MyPrintDocument As Drawing.Printing.PrintDocument

    Private MyDataGridViewPrinter As DataGridViewPrinter

    ''' <summary>
    ''' The document raises this once per page, and a True result from DrawDataGridView makes it ask
    ''' for another page.
    ''' </summary>
    Private Sub MyPrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' Call DrawDatagridView, from the MyDataGridViewPrinter class that
        ' Draws the DataGridView contents, and tells whether we have another page.

        e.HasMorePages = MyDataGridViewPrinter.DrawDataGridView(e.Graphics)

    End Sub

    ''' <summary>
    ''' Needs MyPrintDocument already assigned, because its PrintPage handler is attached first.
    ''' Returns False if the user dismisses the dialog, and the caller then prints nothing.
    ''' </summary>
    Private Function SetupThePrinting() As Boolean
        Dim MyPrintDialog As PrintDialog = New PrintDialog

        AddHandler MyPrintDocument.PrintPage, AddressOf MyPrintDocument_PrintPage

        With MyPrintDialog
            .AllowCurrentPage = False
            .AllowPrintToFile = False
            .AllowSelection = False
            .AllowSomePages = False
            .PrintToFile = False
            .ShowHelp = False
            .ShowNetwork = False
        End With

        If MyPrintDialog.ShowDialog() <> DialogResult.OK Then
            Return False
        End If


        MyPrintDocument.DocumentName = "IO Data"
        MyPrintDocument.PrinterSettings = MyPrintDialog.PrinterSettings
        MyPrintDocument.DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
        ' Margins are in hundredths of an inch, so 40 leaves 0.4 inch on each side.
        MyPrintDocument.DefaultPageSettings.Margins = _
            New Margins(40, 40, 40, 40)
        MyPrintDocument.DefaultPageSettings.Landscape = True



        ' Initialize the MyDataGridViewPrinter with the grid of the selected tab.
        Dim content As TabContent = CType(Me.TabControl1.SelectedTab, TabContent)

        ' The cast requires the selected tab to be a TabContent, and its dgvnn grid is the one
        ' printed.
        MyDataGridViewPrinter = New DataGridViewPrinter( _
 content.dgvnn, MyPrintDocument, _
 False, False, "", _
 New Font("Tahoma", 18, System.Drawing.FontStyle.Bold, _
 System.Drawing.GraphicsUnit.Point), Color.Black, True, False)

        Return True
    End Function


    Private Sub miPrint_Click_1(sender As Object, e As EventArgs) Handles miPrint.Click

        ' A new document per click means each job gets its own handler and printer settings from
        ' SetupThePrinting.
        MyPrintDocument = New Drawing.Printing.PrintDocument
        If SetupThePrinting() Then
            MyPrintDocument.Print()
        End If
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim s As SaveFileDialog = New SaveFileDialog
        s.Filter = "Excel File|*.xlsx|Word File|*.doc|Notepad File|*.txt"
        s.Title = "Save In"
        Try
            Dim xlApp As Microsoft.Office.Interop.Excel.Application

            xlApp = New Microsoft.Office.Interop.Excel.Application

            ' The suggested name joins the window title and the selected tab's caption with a
            ' space.
            s.FileName = Me.Text + " " + Me.TabControl1.Controls(Me.TabControl1.SelectedIndex).Text

            If s.ShowDialog = DialogResult.OK Then
                Dim excelWriter As String = s.FileName
                ' Any existing file at the chosen path is deleted before the workbook is written
                ' there.
                If System.IO.File.Exists(excelWriter) Then
                    System.IO.File.Delete(excelWriter)
                End If

                Dim xlAp = CreateObject("Excel.Application")
                Dim xlBooK As Microsoft.Office.Interop.Excel.Workbook = CType(xlAp.Workbooks.Add, Microsoft.Office.Interop.Excel.Workbook)
                Dim xlSheets As Microsoft.Office.Interop.Excel.Sheets = xlBooK.Worksheets

                ' The new sheet goes before the first existing sheet and is renamed after the tab.
                Dim xlSheet As Object = CType(xlSheets.Add(xlSheets(1)),
                                                                                Microsoft.Office.Interop.Excel.Worksheet)


                xlSheet.Name = Me.TabControl1.Controls(Me.TabControl1.SelectedIndex).Text
                Dim content As TabContent = CType(Me.TabControl1.SelectedTab, TabContent)
                ' Row 1 holds column headers from column B and column A holds row headers from row
                ' 2, so grid cell (row i, column j) lands in Excel cell (i+2, j+2), for example
                ' grid row 0, column 0 in B2.
                For i As Integer = 0 To content.dgvnn.ColumnCount - 1
                    xlSheet.Cells(1, 2 + i).Value = content.dgvnn.Columns(i).HeaderText
                Next
                For i As Integer = 0 To content.dgvnn.RowCount - 1
                    xlSheet.Cells(2 + i, 1).Value = content.dgvnn.Rows(i).HeaderCell.Value
                Next

                For i As Integer = 0 To content.dgvnn.RowCount - 1
                    For j As Integer = 0 To content.dgvnn.ColumnCount - 1
                        xlSheet.Cells(i + 2, j + 2) = content.dgvnn.Item(j, i).Value
                    Next
                Next


                ' After saving to the chosen path and closing the workbook, Quit ends the Excel
                ' instance started by CreateObject.
                xlBooK.SaveAs(excelWriter)
                xlBooK.Close()
                xlBooK = Nothing
                xlAp.Quit()

                xlAp = Nothing

            End If
        Catch ex As Exception
            ' Any exception from starting Excel or writing the workbook lands here, and the user
            ' sees only this warning.
            MessageBox.Show("IO-Snap reports a problem writing to Excel on this platform. Please go to IO-Snap website for further details.", "Warning",
            MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try

    End Sub
End Class
