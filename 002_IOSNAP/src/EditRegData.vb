Imports Matrix_Lib

''' <summary>
''' This has the same layout as DispData, so both are filled the same way. The two are separate
''' types and are not interchangeable.
''' </summary>
Public Class EditRegData
    Public BaseTable As Matrix                   'Midifiable Matrix
    Public ColorTable As Matrix                   'Score table for conditioning coloring
    Public ExtraCols As Matrix                   'Matrix of balancing cols
    Public ExtraRows As Matrix                   'Matrix of balancing rows
    Public hdrsCol() As String                   'Column Headers
    Public hdrsRow() As String                   'Row Headers
    Public hdrsXCols() As String                 'Extra Column Headers
    Public hdrsXRows() As String                 'Extra Row Headers
    Public FormatId() As Integer                 ' if one format for everything
    Public useGeneralFormatOnly As Boolean = True
    Public DataFormatTable() As Integer          'if format by data cell
    Public isReadOnly As Boolean = False         'To check if datagridview is editable
    Public isSortable As Boolean = False
    Public showCellColor As Boolean = False
    Public hasEmployment As Boolean = False
    Public isAfterGRT As Boolean = False
    Public isAfterRegionalization As Boolean = False

    ''' <summary>
    ''' Example: BaseTable column sums [3, 5] plus an extra row [1, 2] give [4, 7]. ExtraRows must
    ''' not have more columns than BaseTable.
    ''' </summary>
    Public Function getColSum() As Vector                        ' col SUM ... basetable + extrarows ............ as it appears on screen
        Dim v As Vector = Matrix.ColSum(BaseTable)
        If (ExtraRows IsNot Nothing) Then
            For i = 0 To ExtraRows.NoRows - 1
                For j = 0 To ExtraRows.NoCols - 1
                    v(j) += ExtraRows(i, j)
                Next
            Next
        End If
        Return v
    End Function

End Class
