' Defines two classes used to show input-output tables in tabs. SummaryDat holds status text about
' the active data set (year, regionalization, aggregation, type and version) and turns it into a
' tab-aligned summary using counts from a BEAData. TabContent is a tab page that builds a
' read-only usrDataGridView from its DispData when setup is called. The caller must assign
' dispdat, tabsize and the format strings before setup runs. setup then adds numbered headers, the
' base table cells, any extra columns and rows, and optional sum rows and columns.
' SetFormatContent picks each column's number format from the data's format table.
Imports Matrix_Lib

''' <summary>
''' Cloneable, serializable record of the active data set's status; the Yes/No fields hold the YES
''' and NO constants rather than Booleans.
''' </summary>
<System.Serializable()> Public Class SummaryDat
    Implements ICloneable
    '------------------------------------------------------------------
    Public datayear As String = ""
    Public dataregionalized As String = ""
    Public requirementsTables As String = ""
    Public regmethod As String = ""
    Public regby As String = ""
    Public dataaggregated As String = ""
    Public notFirstRead As Boolean = False
    Public EmploymentStatus As String = ""
    Public DataLabel As String = ""
    Public DataTypeCode As bcode = bcode.BASE_DATA

    Public DataVersion As String = "1.0"
    Public DataTimeStamp As Object = ""
    Public CurrentLabel As String = "INIT"

    Public DataType As Object = "DEMO" '=DEMO, UNION, AGGREGATED(special analysis) -->used with DataLabel
    Public IsRegionalizationUserDefined As Boolean = False
    Public Const EMPLOYMENT_FTE = "FTE"
    Public Const EMPLOYMENT_JOBS = "Jobs"

    Public Const DATACODE_BASE = "Base Data"
    Public Const DATACODE_USER = "User Defined"
    Public Const DATACODE_REGION = "User Registered"

    Public Const YES = "Yes"
    Public Const NO = "No"

    ''' <summary>
    ''' Reads the employment basis from a freshly created GenDataStatus rather than from the
    ''' EmploymentStatus field, returning "Jobs" only for JOB_BASED and "FTE" in every other case.
    ''' </summary>
    Function getEmploymentStatus()
        Dim val As String
        Dim X As New GenDataStatus
        val = EMPLOYMENT_FTE
        If X.getFTE_Type = GenDataStatus.dataEmpStatus.JOB_BASED Then val = EMPLOYMENT_JOBS
        Return val
    End Function
    ''' <summary>
    ''' Maps DataTypeCode to its display label; a code outside the three enum members leaves the
    ''' empty string.
    ''' </summary>
    Function getDataType()
        Dim val As String
        val = ""
        If DataTypeCode = bcode.BASE_DATA Then val = DATACODE_BASE
        If DataTypeCode = bcode.USER_DATA Then val = DATACODE_USER
        If DataTypeCode = bcode.REGION_DATA Then val = DATACODE_REGION
        Return val
    End Function

    Public Enum bcode
        BASE_DATA
        USER_DATA
        REGION_DATA
    End Enum
    ''' <summary>
    ''' Resets the text fields to their starting values: empty year and method, "No" flags and FTE
    ''' units. notFirstRead, DataTypeCode, DataTimeStamp, CurrentLabel, DataType and
    ''' IsRegionalizationUserDefined are not touched here.
    ''' </summary>
    Public Sub InitSetup()
        datayear = ""
        dataregionalized = NO
        requirementsTables = NO
        regmethod = ""
        dataaggregated = NO
        regby = ""
        EmploymentStatus = EMPLOYMENT_FTE
        ' datayear was just cleared, so the label also starts empty.
        DataLabel = datayear
        ' Replaces the "1.0" field initializer, so every new instance reports this version until
        ' it is reassigned.
        DataVersion = "1.0.2012.1"
    End Sub
    Public Sub SetRegionalizationStatus(ByVal v As Boolean)
        dataregionalized = If(v, YES, NO)
    End Sub
    Sub New()
        Me.InitSetup()
    End Sub
    ''' <summary>
    ''' Copies each field by assignment into a new instance, whose constructor first runs InitSetup.
    ''' The Object-typed DataTimeStamp and DataType end up referring to the same values as the
    ''' source.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim dat_clone As New SummaryDat()
        With dat_clone
            .datayear = Me.datayear
            .dataregionalized = Me.dataregionalized
            .requirementsTables = Me.requirementsTables
            .regmethod = Me.regmethod
            .regby = Me.regby
            .dataaggregated = Me.dataaggregated
            .notFirstRead = Me.notFirstRead
            .EmploymentStatus = Me.EmploymentStatus
            .DataLabel = Me.DataLabel
            .DataTypeCode = Me.DataTypeCode
            .CurrentLabel = Me.CurrentLabel
            .DataTimeStamp = Me.DataTimeStamp
            .DataVersion = Me.DataVersion
            .DataType = Me.DataType
            .IsRegionalizationUserDefined = Me.IsRegionalizationUserDefined
        End With
        Return dat_clone
    End Function
    ''' <summary>
    ''' Builds one line per property as "label, tabs, value". The tab counts differ per label so the
    ''' values line up in a fixed-width view. Industry and commodity counts and the government
    ''' method are taken from b rather than from this object.
    ''' </summary>
    Public Function getSummary(ByRef b As BEAData)
        Dim toreturn As String
        toreturn = ""
        toreturn = "Active Data" & vbTab & vbTab & vbTab & vbTab & Me.DataLabel & vbCrLf
        toreturn = toreturn & "Year" & vbTab & vbTab & vbTab & vbTab & vbTab & Me.datayear & vbCrLf
        ' Shows the label and the raw DataType together, for example "Base Data (DEMO)" for a
        ' fresh instance.
        toreturn = toreturn & "Data Type" & vbTab & vbTab & vbTab & vbTab & Me.getDataType & " (" & Me.DataType & ")" & vbCrLf
        toreturn = toreturn & "Data Regionalized" & vbTab & vbTab & vbTab & vbTab & Me.dataregionalized & vbCrLf
        toreturn = toreturn & "Regionalized by" & vbTab & vbTab & vbTab & vbTab & Me.regby & vbCrLf
        toreturn = toreturn & "Requirements Tables" & vbTab & vbTab & vbTab & Me.requirementsTables & vbCrLf
        toreturn = toreturn & "Number of Industries" & vbTab & vbTab & vbTab & b.N_INDUSTRIES & vbCrLf
        toreturn = toreturn & "Number of Commodities" & vbTab & vbTab & vbTab & b.N_COMMODITIES & vbCrLf
        toreturn = toreturn & "Data Aggregated" & vbTab & vbTab & vbTab & vbTab & Me.dataaggregated & vbCrLf
        Dim govmethod As String
        govmethod = ""
        ' Only the three known aggregation levels get a description; any other level is reported
        ' as "Unknown".
        Select Case b.GovernmentAggStatus.getAggLevel
            Case GenDataStatus.dataStatusType.FedStateLocal
                govmethod = "Federal and State with Local"
            Case GenDataStatus.dataStatusType.ImputedGov
                govmethod = "Imputed IO"
            Case GenDataStatus.dataStatusType.TotalGovernment
                govmethod = "Total Government"
            Case Else
                govmethod = "Unknown"
        End Select
        toreturn = toreturn & "Government Aggregation Method" & vbTab & vbTab & govmethod & vbCrLf
        toreturn = toreturn & "Employment Units" & vbTab & vbTab & vbTab & Me.getEmploymentStatus & vbCrLf
        toreturn = toreturn & "Data Version" & vbTab & vbTab & vbTab & vbTab & Me.DataVersion & vbCrLf
        toreturn = toreturn & "Timestamp" & vbTab & vbTab & vbTab & vbTab & Me.DataTimeStamp & vbCrLf
        Return toreturn
    End Function

End Class

<System.Serializable()> Partial Public Class TabContent
    Inherits TabPage
    ''' <summary>
    ''' Created anew by each setup call and added to this tab's Controls.
    ''' </summary>
    Public dgvnn As usrDataGridView
    Private _frmTitle As String
    ''' <summary>
    ''' Set from the constructor's byte, which decides whether setup adds the Column Sum row and Row
    ''' Sum column.
    ''' </summary>
    Private DispTotals As DispTotal

    ''' <summary>
    ''' Must be set before setup, because it becomes the grid's starting size.
    ''' </summary>
    Public tabsize As System.Drawing.Size
    ''' <summary>
    ''' These three strings are copied into view_options as format bases at the start of setup, so
    ''' changes made afterwards do not reach the grid.
    ''' </summary>
    Public dispFormatGeneral As String = ""
    Public dispFormatRounded As String = ""
    Public dispFormatCoefficients As String = ""
    Public view_options As ViewOptions
    ''' <summary>
    ''' Used both as the width and as the minimum width of every column.
    ''' </summary>
    Dim cellwidth As Integer = 150
    '--------------------------------------------------------------------
    Public dispdat As DispData
    Public hasEmployment As Boolean = False
    ''' <summary>
    ''' When set, extra rows are divided by the column sums; the shown code only ever holds False
    ''' here.
    ''' </summary>
    Dim bCoeff As Boolean = False 'use by employment tab
    Dim colSum As Vector
    ''' <summary>
    ''' Derived from DispTotals in setup. For Unchanged it keeps whatever value it already had,
    ''' which is False on a new instance.
    ''' </summary>
    Dim br As Boolean 'use by employment tab
    ''' <summary>
    ''' p2 is cast to DispTotal, whose members number from zero: 0 is Yes, 1 is No and 2 is
    ''' Unchanged.
    ''' </summary>
    Sub New(ByVal frmTitle As String, ByVal p2 As Byte) 'p2-true then display total (Value Added Table)
        _frmTitle = frmTitle
        DispTotals = p2
        view_options = New ViewOptions()
    End Sub
    ''' <summary>
    ''' Requires dispdat to be assigned first, since its flags and tables drive every step. ws
    ''' supplies only the year shown in the top-left header. copyHeadersStatus chooses whether
    ''' clipboard copies include header text.
    ''' </summary>
    Public Sub setup(ByRef ws As SummaryDat, ByRef copyHeadersStatus As Boolean)
        '***Create initial Base on which other option abilities are carried:
        view_options.GenFormBase = dispFormatGeneral
        view_options.CoeffFormatBase = dispFormatCoefficients
        view_options.RoundFormatBase = dispFormatRounded
        Dim nhr As Integer
        Dim nhc As Integer
        Dim colhead As String
        Dim rowhead As String
        Dim row As DataGridViewRow
        Dim i As Integer
        Dim j As Integer
        hasEmployment = dispdat.hasEmployment

        Me.Text = _frmTitle
        dgvnn = New usrDataGridView
        ' The image file is resolved against the current working directory; Image.FromFile throws
        ' if it is absent.
        dgvnn.BackgroundImage = Image.FromFile("background.jpg")

        dgvnn.AllowUserToAddRows = False

        If copyHeadersStatus = True Then
            dgvnn.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Else
            dgvnn.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        End If

        Me.Controls.Add(dgvnn)
        dgvnn.SelectionMode = DataGridViewSelectionMode.CellSelect
        dgvnn.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        dgvnn.Size = tabsize
        dgvnn.RightToLeft = RightToLeft.No
        dgvnn.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Fixed starting width, later replaced by auto-sizing to the displayed headers.
        dgvnn.RowHeadersWidth = 175
        dgvnn.RowTemplate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvnn.RowTemplate.Height = 24
        Dim dataGridViewCellStyle1 As DataGridViewCellStyle
        Dim dataGridViewCellStyle2 As DataGridViewCellStyle
        Dim dataGridViewCellStyle3 As DataGridViewCellStyle
        dataGridViewCellStyle1 = New DataGridViewCellStyle
        dataGridViewCellStyle2 = New DataGridViewCellStyle
        dataGridViewCellStyle3 = New DataGridViewCellStyle

        dataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = DataGridViewTriState.True

        dgvnn.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Read after the format bases have been assigned at the top of setup.
        dataGridViewCellStyle2.Format = view_options.getGeneralFormat
        dataGridViewCellStyle2.NullValue = Nothing
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]

        dgvnn.DefaultCellStyle = dataGridViewCellStyle2

        dataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle3.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle3.WrapMode = DataGridViewTriState.True
        dgvnn.RowHeadersDefaultCellStyle = dataGridViewCellStyle3

        Select Case DispTotals
            Case DispTotal.No
                br = False
            Case DispTotal.Yes
                br = True
            Case DispTotal.Unchanged
        End Select
        ' Column sums are fetched only when they are needed, either to scale extra rows or to fill
        ' the Column Sum row.
        If (bCoeff Or br) Then colSum = dispdat.getColSum()
        With dgvnn
            .Columns.Clear()
            i = 0
            ' For these table kinds the column headers are numbered from 1. For example, headers
            ' {"Farms","Mining"} become "1. Farms" and "2. Mining".
            If (_frmTitle.Contains("Requirement") Or _frmTitle.Contains("Make") Or _frmTitle.Contains("Use") Or _frmTitle.Contains("Value Added")) Then
                For Each colhead In dispdat.hdrsCol
                    .Columns.Add(i + 1 & ". " & colhead, i + 1 & ". " & colhead)
                    i = i + 1
                Next
            Else
                For Each colhead In dispdat.hdrsCol
                    .Columns.Add(colhead, colhead)
                    i = i + 1
                Next

            End If
            ' Pads the grid when the table is wider than its header list. With 3 headers and 5
            ' table columns, "Col 3" and "Col 4" are added.
            If dispdat.BaseTable.NoCols > dispdat.hdrsCol.Length Then
                For i = dispdat.hdrsCol.Length To dispdat.BaseTable.NoCols - 1
                    .Columns.Add("Col " & i, "Col " & i)
                Next
            End If

            ' Runs once the base columns exist but before the extra and Row Sum columns are added.
            ' Those later columns therefore fall back to the grid's default format.
            SetFormatContent()

            For Each col As DataGridViewColumn In .Columns
                col.ReadOnly = True
            Next

            .RowHeadersVisible = True
            ' Builds rows cell by cell from BaseTable, so hdrsRow needs at least NoRows entries.
            For i = 0 To dispdat.BaseTable.NoRows - 1
                row = New DataGridViewRow()
                row.CreateCells(dgvnn)
                For j = 0 To dispdat.BaseTable.NoCols - 1
                    row.Cells(j).Value = dispdat.BaseTable(i, j)
                    If dispdat.showCellColor Then
                        ' Any failure reading ColorTable, for instance a smaller table, only
                        ' leaves that cell uncoloured instead of stopping the grid build.
                        Try
                            If dispdat.ColorTable(i, j) > 0.0 Then
                                row.Cells(j).Style.BackColor = Color.LightYellow
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
                ' In this table the first cell of the last two rows is replaced with a dash.
                If _frmTitle.Contains("Regional Supply Percentages") Then
                    If i = dispdat.BaseTable.NoRows - 2 Or i = dispdat.BaseTable.NoRows - 1 Then
                        row.Cells(0).Value = "-"
                    End If
                End If
                row.HeaderCell.Value = i + 1 & ". " & dispdat.hdrsRow(i)
                .Rows.Add(row)
            Next
            'Write Extra Columns
            If IsNothing(dispdat.ExtraCols) = False Then
                ' Extra columns go to the right of the base columns, at offset nhr plus nhc. The
                ' base rows must already exist, so ExtraCols may not have more rows than
                ' BaseTable.
                nhr = dispdat.BaseTable.NoCols
                For nhc = 0 To dispdat.ExtraCols.NoCols - 1
                    colhead = dispdat.hdrsXCols(nhc)
                    j = .Columns.Add(colhead, colhead)
                    .Columns(j).DefaultCellStyle.BackColor = Color.LightBlue
                    For i = 0 To dispdat.ExtraCols.NoRows - 1
                        .Rows(i).Cells(nhr + nhc).Value = dispdat.ExtraCols(i, nhc)
                    Next
                    .Columns(j).ReadOnly = True
                Next
            End If
            'Write Extra Rows----------------------------------------------
            If IsNothing(dispdat.ExtraRows) = False Then
                For i = 0 To dispdat.ExtraRows.NoRows - 1
                    row = New DataGridViewRow()
                    row.CreateCells(dgvnn)
                    row.DefaultCellStyle.BackColor = Color.LightBlue
                    rowhead = dispdat.hdrsXRows(i)
                    row.HeaderCell.Value = rowhead
                    For nhc = 0 To dispdat.ExtraRows.NoCols - 1
                        If bCoeff Then
                            ' Scales each value by its column total; 30 in a column summing to 120
                            ' shows as 0.25.
                            row.Cells(nhc).Value = dispdat.ExtraRows(i, nhc) / colSum.Comp(nhc)
                        Else
                            row.Cells(nhc).Value = dispdat.ExtraRows(i, nhc)
                        End If
                    Next
                    .Rows.Add(row)
                Next
            End If
            '---------------------------------------------------------------------------
            For Each col As DataGridViewColumn In .Columns
                col.Width = cellwidth
                ' The final loop of setup sets every column to NotSortable, so this choice does
                ' not survive to display.
                If dispdat.isSortable = True Then
                    col.SortMode = DataGridViewColumnSortMode.Automatic
                Else
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                End If
            Next

            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
        End With
        '-------------------------------------------------------------------
        If br Then

            row = New DataGridViewRow()
            row.CreateCells(dgvnn)
            row.ReadOnly = True
            row.DefaultCellStyle.BackColor = Color.LightGray
            row.HeaderCell.Value = "Column Sum"
            For j = 0 To dispdat.BaseTable.NoCols - 1
                row.Cells(j).Value = colSum.Comp(j)
            Next
            dgvnn.Rows.Add(row)
            Dim newColIndex As Integer
            Dim i_col_index As Integer
            ' Read before Add, so it equals the index the new Row Sum column receives.
            newColIndex = dgvnn.Columns.Count
            i_col_index = dgvnn.Columns.Add("RowSum", "Row Sum")
            dgvnn.Columns(i_col_index).DefaultCellStyle.BackColor = Color.LightGray
            Dim rowSum As Vector
            ' Each row total adds that row's extra-column values to its base-table sum. For
            ' example, base cells 2 and 3 plus an extra value of 4 give 9.
            rowSum = dispdat.BaseTable.RowSum
            If IsNothing(dispdat.ExtraCols) = False Then
                For i = 0 To rowSum.Count - 1
                    For j = 0 To dispdat.ExtraCols.NoCols - 1
                        rowSum.Comp(i) += dispdat.ExtraCols(i, j)
                    Next
                Next
            End If
            ' Only the first rowSum.Count rows get a value; the extra rows and the Column Sum row
            ' stay blank in this column.
            For i = 0 To rowSum.Count - 1
                dgvnn.Rows(i).Cells(newColIndex).Value = rowSum.Comp(i)
            Next
        End If
        '-----------------------------------------------------------------------
        dgvnn.TopLeftHeaderCell.Value = ws.datayear '--the new way(after version: 1.0.34, 02/20/05)
        ' Shows the year in large bold type in the top-left header.
        dgvnn.TopLeftHeaderCell.Style.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        For Each col As DataGridViewColumn In dgvnn.Columns
            col.MinimumWidth = cellwidth
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            ' Columns are marked writable, but the grid-level ReadOnly set next still keeps every
            ' cell read-only.
            col.ReadOnly = False
        Next
        dgvnn.ReadOnly = True
        dgvnn.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        ' Clears the colouring flag so the next setup from this DispData does not tint cells
        ' unless the flag is set again.
        dispdat.showCellColor = False
    End Sub
    ''' <summary>
    ''' Removes all rows from the grid while keeping its columns and styles.
    ''' </summary>
    Public Sub replaceDataGridView(ByRef dsg As DataGridView)

        dgvnn.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Byte-backed values 0, 1 and 2 that match the constructor's p2 argument.
    ''' </summary>
    Private Enum DispTotal As Byte
        Yes
        No
        Unchanged
    End Enum
    ''' <summary>
    ''' Either sets one general format for the whole grid, or gives each column the format its
    ''' DataFormatTable entry names: 1 general, 2 coefficient, 3 rounded.
    ''' </summary>
    Public Sub SetFormatContent()
        With dgvnn
            If dispdat.useGeneralFormatOnly = True Then
                .DefaultCellStyle.Format = view_options.getGeneralFormat
            Else

                Dim i As Integer = 0
                For Each col As DataGridViewColumn In .Columns
                    Try
                        ' Columns are matched to table entries by position. If the table holds
                        ' {1,2,3} and the grid has four columns, the fourth read throws and falls
                        ' to general format in the Catch.
                        Select Case dispdat.DataFormatTable(i)
                            Case 1
                                col.DefaultCellStyle.Format = view_options.getGeneralFormat
                            Case 2
                                col.DefaultCellStyle.Format = view_options.getCoefficientFormat
                            Case 3
                                col.DefaultCellStyle.Format = view_options.getRoundFormat
                            ' Codes other than 1, 2 and 3 also use the general format.
                            Case Else
                                col.DefaultCellStyle.Format = view_options.getGeneralFormat
                        End Select
                    Catch ex As Exception
                        col.DefaultCellStyle.Format = view_options.getGeneralFormat
                    End Try
                    i += 1
                Next
            End If
        End With
    End Sub
End Class
