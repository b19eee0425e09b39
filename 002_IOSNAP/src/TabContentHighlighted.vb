''' <summary>
''' Shows a DispData table as a read-only grid on a tab page, built in one pass by setup. The
''' constructor stores the title and a byte read as a DispTotal choice, and creates the default
''' ViewOptions. Callers must set dispdat and tabsize, and any options changes, before calling
''' setup, because setup reads them all. setup first styles the grid. It then adds the base columns
''' and rows, then any extra columns and extra rows tinted light blue. When totals are on, it
''' finishes with a light gray "Column Sum" row and "Row Sum" column.
''' </summary>
Public Class TabContentHighlighted
#Region "PART A"
    Inherits Windows.Forms.TabPage
    ''' <summary>
    ''' Stays Nothing until setup runs; each setup call creates a new grid and adds it to the tab's
    ''' controls.
    ''' </summary>
    Public dgvnn As Windows.Forms.DataGridView
    Dim _frmTitle As String
    ''' <summary>
    ''' Holds the constructor's byte as a DispTotal; setup reads it to decide whether the total row
    ''' and column are shown.
    ''' </summary>
    Private DispTotals As DispTotal

    Public tabsize As Drawing.Size
    Public dispformat As String
    Public options As ViewOptions
    ''' <summary>
    ''' Width in pixels given to each column present when the width and sort loop runs.
    ''' </summary>
    Dim cellwidth As Integer = 150

#Region "Public Constructors"

    Public Sub New(ByVal frmTitle As String, ByVal p2 As Byte)
        _frmTitle = frmTitle
        ' The byte converts directly to the enum: 0 is Yes, 1 is No and 2 is Unchanged.
        DispTotals = p2
        options = New ViewOptions()
    End Sub

#End Region
#Region "Initialise"
    Public dispdat As DispData
    ''' <summary>
    ''' When True, base and extra row cells are shown divided by their column's sum; it starts
    ''' False.
    ''' </summary>
    Dim bCoeff As Boolean = False
    Dim colSum As Matrix_Lib.Vector
    Private Enum DispTotal As Byte
        Yes = 0
        No = 1
        Unchanged = 2
    End Enum

    ''' <summary>
    ''' Starts False, so a tab built with Unchanged shows no totals on its first setup.
    ''' </summary>
    Dim bs As Boolean
    Public Sub setup()
        Text = _frmTitle
        Dim r As Integer
        dgvnn = New Windows.Forms.DataGridView
        Me.Controls.Add(dgvnn)
        dgvnn.SelectionMode = Windows.Forms.DataGridViewSelectionMode.CellSelect

        dgvnn.Anchor = Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Right Or Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Bottom

        ' The grid starts at tabsize and, being anchored on all four sides, then follows the tab
        ' page's size.
        dgvnn.Size = tabsize
        dgvnn.RightToLeft = Windows.Forms.RightToLeft.No

        dgvnn.ColumnHeadersHeightSizeMode = Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvnn.RowHeadersWidth = 175

        '-----------------
        ' 'NEW STUFF -paste from VS
        '----------------------------
        dgvnn.RowTemplate.DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        dgvnn.RowTemplate.Height = 24

        Dim DataGridViewCellStyle1 As New Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As New Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As New Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle1.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = Windows.Forms.DataGridViewTriState.[True]
        dgvnn.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1


        DataGridViewCellStyle2.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText

        DataGridViewCellStyle2.Format = options.getGeneralFormat    'This is a long term wart so that the second format doesn't affect default table
        DataGridViewCellStyle2.NullValue = Nothing
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Windows.Forms.DataGridViewTriState.[False]
        dgvnn.DefaultCellStyle = DataGridViewCellStyle2


        DataGridViewCellStyle3.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Windows.Forms.DataGridViewTriState.[True]
        dgvnn.RowHeadersDefaultCellStyle = DataGridViewCellStyle3

        '---------------------
        'OLD STUFF
        '---------------------
        Select Case DispTotals
            ' Unchanged, or a byte above 2, matches no setting here, so bs keeps whatever value it
            ' already had.
            Case DispTotal.No
                bs = False

            Case DispTotal.Yes
                bs = True

            Case DispTotal.Unchanged

        End Select


        ' The column sums are fetched only when something reads them, either the coefficient
        ' division or the total row.
        If bCoeff Or bs Then colSum = dispdat.getColSum
        With dgvnn
            .Columns.Clear()
            .DefaultCellStyle.Format = options.getGeneralFormat
            For Each hdr In dispdat.hdrsCol
                .Columns.Add(hdr, hdr)
            Next

            ' Data columns beyond the headers get placeholder names; for example, 5 columns with 3
            ' headers add "Col 3" and "Col 4".
            If dispdat.BaseTable.NoCols > dispdat.hdrsCol.Length Then
                For col = dispdat.hdrsCol.Length To dispdat.BaseTable.NoCols - 1
                    .Columns.Add("Col " & col, "Col " & col)
                Next
            End If

            For Each dc As Windows.Forms.DataGridViewColumn In .Columns
                dc.ReadOnly = True
            Next

            .RowHeadersVisible = True
            For t = 0 To dispdat.BaseTable.NoRows - 1
                Dim dgr As New Windows.Forms.DataGridViewRow()
                ' CreateCells sizes the row to the columns present now; columns added later give
                ' existing rows their extra cells.
                dgr.CreateCells(dgvnn)
                For s = 0 To dispdat.BaseTable.NoCols - 1
                    If bCoeff Then
                        ' With a column sum of 40, a cell holding 10 shows 0.25.
                        dgr.Cells(s).Value = dispdat.BaseTable(t, s) / colSum(s)
                    Else
                        dgr.Cells(s).Value = dispdat.BaseTable(t, s)
                    End If
                Next
                dgr.HeaderCell.Value = dispdat.hdrsRow(t)
                .Rows.Add(dgr)
            Next
            Dim c As Integer
            If Not dispdat.ExtraCols Is Nothing Then   'display extra cols including col sum
                c = dispdat.BaseTable.NoCols
                'total cols
                For t As Integer = 0 To dispdat.ExtraCols.NoCols - 1
                    ' Values go to column BaseTable.NoCols + t, which is this new column only
                    ' while the grid held exactly BaseTable.NoCols columns before the extras. That
                    ' holds when the headers do not outnumber the data columns.
                    c = .Columns.Add(dispdat.hdrsXCols(t), dispdat.hdrsXCols(t))
                    .Columns(c).DefaultCellStyle.BackColor = Drawing.Color.LightBlue
                    ' Each extra column fills rows 0 to ExtraCols.NoRows - 1, so its row count
                    ' must not exceed the number of base rows already added.
                    For u As Integer = 0 To dispdat.ExtraCols.NoRows - 1
                        .Rows(u).Cells(dispdat.BaseTable.NoCols + t).Value = dispdat.ExtraCols(u, t)
                    Next
                    .Columns.Item(c).ReadOnly = True
                Next
            End If

            If Not dispdat.ExtraRows Is Nothing Then   'display extra rows including row sum
                For t As Integer = 0 To dispdat.ExtraRows.NoRows - 1     'total rows
                    Dim dgr As New Windows.Forms.DataGridViewRow()
                    dgr.CreateCells(dgvnn)
                    dgr.DefaultCellStyle.BackColor = Drawing.Color.LightBlue
                    dgr.HeaderCell.Value = dispdat.hdrsXRows(t)
                    ' Extra rows are filled from column 0, so their values line up under the base
                    ' columns and then under the extra columns.
                    For s = 0 To dispdat.ExtraRows.NoCols - 1
                        If bCoeff Then
                            dgr.Cells(s).Value = dispdat.ExtraRows(t, s) / colSum(s)
                        Else
                            dgr.Cells(s).Value = dispdat.ExtraRows(t, s)
                        End If
                    Next
                    .Rows.Add(dgr)
                Next
            End If

            'set all columns width and sort mode
            For Each dc As Windows.Forms.DataGridViewColumn In .Columns
                dc.Width = cellwidth
                If dispdat.isSortable Then
                    dc.SortMode = Windows.Forms.DataGridViewColumnSortMode.Automatic
                Else
                    dc.SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
                End If
            Next

            ' Auto-sizing to the displayed headers replaces the fixed 175-pixel header width set
            ' earlier.
            .RowHeadersWidthSizeMode = Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders

        End With

        'If row AND column sums are requested show it
        If bs Then                       'display total row
            ' The sum row is added after any extra rows, so it is always last. It only gets values
            ' under base columns, leaving its cells under extra columns empty.
            Dim dgr As New Windows.Forms.DataGridViewRow()
            dgr.CreateCells(dgvnn)
            dgr.ReadOnly = True
            dgr.DefaultCellStyle.BackColor = Drawing.Color.LightGray
            dgr.HeaderCell.Value = "Column Sum"
            For s As Integer = 0 To dispdat.BaseTable.NoCols - 1
                dgr.Cells(s).Value = colSum(s)
            Next
            dgvnn.Rows.Add(dgr)

            'total column
            r = dgvnn.Columns.Count
            ' This column misses the width and sort loop, so it keeps the grid's default width; a
            ' table that is not sortable does not sort on it either.
            Dim c As Integer = dgvnn.Columns.Add("RowSum", "Row Sum")
            ' c equals r here, since r was taken as the column count just before this Add.
            If Not dispdat.isSortable Then dgvnn.Columns(c).SortMode = Windows.Forms.DataGridViewColumnSortMode.NotSortable
            dgvnn.Columns(c).DefaultCellStyle.BackColor = Drawing.Color.LightGray
            Dim rSum = dispdat.BaseTable.RowSum()
            'If extra cols then need to add those in
            If Not dispdat.ExtraCols Is Nothing Then
                ' Each row's sum also takes in that row's extra-column values; for example, base
                ' values 10 and 20 with an extra value of 5 give 35. This needs ExtraCols to have
                ' at least rSum.Count rows.
                For t As Integer = 0 To rSum.Count - 1
                    For u As Integer = 0 To dispdat.ExtraCols.NoCols - 1
                        rSum(t) += dispdat.ExtraCols(t, u)
                    Next
                Next
            End If

            For t As Integer = 0 To rSum.Count - 1
                ' Only the first rSum.Count rows get a value, so extra rows and the Column Sum row
                ' leave their Row Sum cell empty.
                dgvnn.Rows(t).Cells(r).Value = rSum(t)
            Next

        End If
    End Sub
#End Region

#End Region
#Region "Regionless" 'Somewhere to shove regionless stuff

#End Region
End Class
