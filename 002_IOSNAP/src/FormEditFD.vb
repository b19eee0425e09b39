' Shows the final demand matrix of a BEAData object in an editable grid and writes the grid back
' on OK. Each row is a commodity header and each column a final-demand header. Typing is limited
' to digits, point, minus and control keys, and each finished edit is rounded to two decimals or
' reverted. OK copies the grid into a new matrix, assigns it to FinDem and calls
' ImportExportUpdate. Restore reloads the stored values.
Option Compare Text

Imports Matrix_Lib

Public Class FormEditFD
    ''' <summary>
    ''' The grid is filled from this object, and OK replaces its FinDem, so the caller sees the
    ''' result through the same object.
    ''' </summary>
    Private beadat As BEAData
    Dim DispDat = New DispData
    Dim title As String = ""
    ''' <summary>
    ''' Set only when rounding changes a cell's text, and never reset here, so it stays true after
    ''' Restore.
    ''' </summary>
    Public isEdited As Boolean = False
    Public Sub New(ByRef b As BEAData)

        ' This call is required by the designer.
        InitializeComponent()
        beadat = b
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub FormEditFD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DispDat.hdrsCol = beadat.hdrFinDem
        DispDat.hdrsRow = beadat.hdrComm

        DispDat.BaseTable = beadat.FinDem


        title = "Final Demand"


        dgvnn.Columns.Clear()
        dgvnn.RightToLeft = RightToLeft.No
        dgvnn.RowHeadersWidth = 275
        dgvnn.RowTemplate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvnn.RowTemplate.Height = 24

        Dim n As System.Windows.Forms.DataGridViewRow

        Dim ctr As Integer = 0
        For Each h As String In beadat.hdrFinDem
            ctr += 1
            dgvnn.Columns.Add(h, h)
        Next

        For Each c As DataGridViewColumn In dgvnn.Columns
            c.MinimumWidth = 200
            c.SortMode = False
            c.ReadOnly = False

        Next

        dgvnn.RowHeadersVisible = True
        dgvnn.AllowUserToAddRows = False
        Dim ii As Integer
        For ii = 0 To beadat.NTables.FinDem.NoRows - 1
            n = New System.Windows.Forms.DataGridViewRow
            n.CreateCells(dgvnn)
            Dim jj As Integer
            For jj = 0 To beadat.FinDem.NoCols - 1
                n.Cells(jj).Value = beadat.FinDem(ii, jj)
            Next
            ' Row headers count from one, so row index 0 shows "1. " followed by the first
            ' commodity name.
            n.HeaderCell.Value = (ii + 1).ToString + ". " + beadat.hdrComm(ii)
            dgvnn.Rows.Add(n)
        Next


    End Sub
    Private Sub TextBox_keyPress(sender As Object, e As KeyPressEventArgs)
        'e.Handled suppresses the key entering in the TextBox; digits, ".", "-" and control keys such as Backspace get through
        If Not IsNumeric(e.KeyChar) And (e.KeyChar <> ".") And e.KeyChar <> "-"c And Not Char.IsControl(e.KeyChar) Then e.Handled = True

    End Sub


    Private Sub dgvnn_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvnn.EditingControlShowing
        ' The grid reuses its text box, so the handler is attached once.
        RemoveHandler CType(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress
        AddHandler CType(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress

    End Sub

    Private Sub dgvnn_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellClick
        ' after click

        Dim d As DataGridView = sender
        ' Passing True selects the cell's whole text, so typing replaces the old number instead of
        ' appending to it.
        d.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' For example, "3.456" parses, becomes 3.46 and is written back as "3.46". "5" becomes "5.00",
    ''' which also counts as an edit. Decimal.Round sends midpoints to the even digit, so 2.345
    ''' gives "2.34". Text that does not parse is replaced by the stored FinDem value.
    ''' </summary>
    Private Sub dgvnn_CellChange(sender As Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellEndEdit

        Static ctr As Integer = 0
        Dim j As Integer
        Dim i As Integer
        Dim dp As Double = 0
        Dim d As Decimal
        Dim value As String
        Dim oldval As String

        j = e.ColumnIndex
        i = e.RowIndex
        oldval = dgvnn.Rows(i).Cells(j).Value
        If Double.TryParse(dgvnn.Rows(i).Cells(j).Value, dp) Then
            d = dp
            value = Decimal.Round(d, 2).ToString("f2")
            If String.Compare(value, oldval) <> 0 Then
                dgvnn.Rows(i).Cells(j).Value = value
                isEdited = True
            End If
        Else
            dgvnn.Rows(i).Cells(j).Value = beadat.FinDem(i, j)
        End If

    End Sub


    Private Sub dgvnn_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvnn.CellValueChanged

    End Sub


    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click

        Dim TmpMatrix = New Matrix(beadat.FinDem.NoRows, beadat.FinDem.NoCols)
        Dim TmpVect = New Vector(beadat.Import.NoCols)
        Dim f As Integer
        Dim g As Integer
        For f = 0 To beadat.FinDem.NoRows - 1
            For g = 0 To beadat.FinDem.NoCols - 1
                ' Grid cells are read in the same row and column order in which the load step
                ' wrote them.
                TmpMatrix(f, g) = dgvnn.Rows(f).Cells(g).Value
            Next g
        Next f
        For f = 0 To TmpVect.Count - 1
            TmpVect(f) = beadat.Import(0, f)
        Next

        beadat.FinDem = TmpMatrix
        ' Called after the assignment, so the update works on the edited matrix.
        beadat.ImportExportUpdate()

    End Sub

    Private Sub ButtonRestore_Click(sender As Object, e As EventArgs) Handles ButtonRestore.Click
        Dim i As Integer
        Dim j As Integer

        ' FinDem changes only on OK, so this undoes only the edits made since the last OK.
        For i = 0 To beadat.hdrComm.Length - 1
            For j = 0 To beadat.FinDem.NoCols - 1
                dgvnn.Rows(i).Cells(j).Value = beadat.FinDem(i, j)
            Next j
        Next i
    End Sub

End Class
