' Collects regional industry and commodity data in two grids and copies it into the shared BEAData
' object, which then performs the regionalization. Saving first checks that the Scrap and NCI rows
' are filled in. It then stores the industry grid's first column as the regional input and calls
' Regionalize before the form closes. Save maps industry columns to value-added vectors and the
' regionalizer, and maps commodity columns to final demand. Option Compare Text makes the Select
' Case tests on header text and row labels case-insensitive.
Option Compare Text

Imports Matrix_Lib

Public Class frmReg
    Public beaDat As BEAData

    ''' <summary>
    ''' Filled by Save from the industry column whose header matches, each as its own copy.
    ''' </summary>
    Public TVA As Vector
    Public GOSr As Vector
    Public Tr As Vector
    Public ECr As Vector

    Public sumdat As SummaryDat
#Region "Functions etc"
    Private Sub Save()
        Dim i, j As Integer
        Dim CurrentVect As Vector
        ' Clears every flag so that only value-added columns present in the grid end up marked as
        ' provided.
        For i = 0 To beaDat.VAProvided.GetUpperBound(0)
            beaDat.VAProvided(i) = False
        Next i

        CurrentVect = New Vector(beaDat.N_INDUSTRIES + 1)
        For j = 0 To Me.dgvInd.Columns.Count - 1
            For i = 0 To beaDat.N_INDUSTRIES
                CurrentVect(i) = dgvInd.Rows(i).Cells(j).Value
            Next i
            Select Case dgvInd.Columns(j).HeaderText
                Case "Gross Operating Surplus"
                    beaDat.VAProvided(1) = True
                    ' Clone is required because CurrentVect is overwritten for every column;
                    ' storing the reference would leave all four vectors holding the last column
                    ' read.
                    GOSr = CurrentVect.Clone

                Case "Taxes"
                    beaDat.VAProvided(2) = True
                    Tr = CurrentVect.Clone

                Case "Employee Compensation"
                    beaDat.VAProvided(3) = True
                    ECr = CurrentVect.Clone

                Case "Total Value Added"
                    beaDat.VAProvided(0) = True
                    TVA = CurrentVect.Clone

            End Select

        Next j

        ' Income and Employment scale output by a regional-to-base ratio; for example, regional
        ' compensation 50, beaDat(i) 200 and g(i) 1000 give 50/200*1000 = 250. ValueAdded copies
        ' the column directly into the existing Regionalizer.
        Select Case beaDat.RegMethod
            Case BEAData.eMethod.ValueAdded
                j = dgvInd.Columns("Value Added").Index
                For i = 0 To beaDat.N_INDUSTRIES
                    beaDat.Regionalizer(i) = dgvInd.Rows(i).Cells(j).Value
                Next i
            Case BEAData.eMethod.Income
                beaDat.Regionalizer = New Vector(beaDat.N_INDUSTRIES + 1)
                j = dgvInd.Columns("Employee Compensation").Index
                For i = 0 To beaDat.N_INDUSTRIES
                    beaDat.Regionalizer(i) = dgvInd.Rows(i).Cells(j).Value / beaDat(i) * beaDat.g(i)
                Next i
            Case BEAData.eMethod.Employment
                beaDat.Regionalizer = New Vector(beaDat.N_INDUSTRIES + 1)
                j = dgvInd.Columns("Employment").Index
                For i = 0 To beaDat.N_INDUSTRIES
                    beaDat.Regionalizer(i) = dgvInd.Rows(i).Cells(j).Value / beaDat.EmploymentReg(i) * beaDat.g(i)
                Next i
        End Select



        'Save Commodity Data
        If Me.dgvComm.ColumnCount > 1 Then
            ' Final demand columns are ordered PCE, investment, exports, government and other,
            ' matching hdrFinDem and the indices used below.
            beaDat.FinDem = New Matrix(beaDat.N_COMMODITIES + 1, 5)
            beaDat.hdrFinDem = {"Personal Consumption Expenditures", "Investments", "Exports", "Government", "Other Final Demand"}

        End If
        For i = 0 To dgvComm.RowCount - 1
            For j = 0 To dgvComm.ColumnCount - 1
                ' Columns are matched by Name, not header text; RTC and unknown columns are read
                ' but ignored.
                Select Case dgvComm.Columns(j).Name
                    Case "Emp"
                        beaDat.NTables.Employment(i) = dgvComm.Rows(i).Cells(j).Value
                    Case "PCE"
                        beaDat.FinDem(i, 0) = dgvComm.Rows(i).Cells(j).Value
                    Case "INV"
                        beaDat.FinDem(i, 1) = dgvComm.Rows(i).Cells(j).Value
                    Case "X"
                        beaDat.FinDem(i, 2) = dgvComm.Rows(i).Cells(j).Value
                    Case "GOV"
                        beaDat.FinDem(i, 3) = dgvComm.Rows(i).Cells(j).Value
                    Case "OFD"
                        beaDat.FinDem(i, 4) = dgvComm.Rows(i).Cells(j).Value
                    Case "RTC"
                    Case Else

                End Select

            Next j
        Next i
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' StoreData must run before Regionalize so that regdatinp holds the grid's values; on
        ' failure the form stays open.
        If ValidateEntries() Then
            StoreData()
            beaDat.Regionalize()
            Me.Close()

        Else
            MsgBox("Regionalization Un-succesful")
        End If
    End Sub
    Private Sub StoreData()
        Dim currData As Vector = New Vector(beaDat.N_INDUSTRIES + 1)
        ' The Object-typed 0 selects the first column by index for every industry row.
        Dim nullval As Object = 0
        For i As Integer = 0 To beaDat.N_INDUSTRIES
            currData(i) = dgvInd.Rows(i).Cells(nullval).Value
        Next

        beaDat.regdatinp = currData

    End Sub

    Private Function ValidateEntries() As Boolean
        Dim nRow As Integer
        Dim row, col As Integer
        nRow = dgvInd.Rows.Count - 1


        ' Only the last two rows are examined, and only when their header reads Scrap or NCI.
        For row = nRow - 1 To nRow
            Select Case dgvInd.Rows(row).HeaderCell.Value
                Case "Scrap", "NCI"
                    'All columns
                    For col = 0 To dgvInd.Columns.Count - 1

                        ' CStr turns an empty (Nothing) cell into an empty string, so blank cells
                        ' fail here.
                        If CStr(dgvInd.Rows(row).Cells(col).Value) = "" Then
                            MsgBox("All values for Scrap and NCI must be provided")

                            Return False
                        End If


                    Next col


            End Select


        Next row
        Return True
    End Function

    Public Sub dgvComm_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim row As Integer = e.RowIndex

        ' OFD is recomputed as the row's residual: for example, RTC 100 minus INV 10, GOV 20, X 5
        ' and PCE 40 gives 25.
        Dim h As Double = dgvComm.Rows(row).Cells("RTC").Value

        ' The handler is detached so that writing OFD does not raise this event again and recurse;
        ' it is reattached afterward.
        RemoveHandler dgvComm.CellValueChanged, AddressOf dgvComm_CellValueChanged

        h -= dgvComm.Rows(row).Cells("INV").Value
        h -= dgvComm.Rows(row).Cells("GOV").Value
        h -= dgvComm.Rows(row).Cells("X").Value
        h -= dgvComm.Rows(row).Cells("PCE").Value

        dgvComm.Rows(row).Cells("OFD").Value = System.Math.Round(h, frmRegMethod.DIGITS)

        AddHandler dgvComm.CellValueChanged, AddressOf dgvComm_CellValueChanged
    End Sub

#End Region 'Functions etc


    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub frmReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub dgvInd_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInd.CellContentClick

    End Sub
End Class
