''' <summary>
''' Shows a region's data (dispdat) in an editable grid; OK writes the edited values back into
''' dispdat.BaseTable.
''' </summary>
Public Class RegionalDataEntryForm
    Inherits Form
    ''' <summary>
    ''' Must be set before testData and before showing, since Load and OK both read its table and
    ''' headers.
    ''' </summary>
    Public dispdat As EditRegData
    Friend WithEvents dgv As New DataGridView With {.Location = New Point(12, 12), .Size = New Size(760, 480), .AllowUserToAddRows = False,
        .RowHeadersWidth = 250, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    Friend WithEvents lblStatus As New Label With {.Location = New Point(190, 505), .AutoSize = True, .ForeColor = Color.Red}
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(12, 500), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(100, 500), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}

    Public Sub New()
        Text = "User Supplied Regional Data"
        ClientSize = New Size(784, 535)
        Controls.AddRange({dgv, lblStatus, cmdOK, cmdCancel})
        CancelButton = cmdCancel
    End Sub

    ''' <summary>
    ''' Checks that the table has a header for every column and row; if not, OK stays disabled.
    ''' </summary>
    Public Sub testData()
        Dim t = dispdat.BaseTable
        ' Extra row headers are allowed but not extra columns: for example, a 5 by 3 table passes
        ' with 3 column headers and 6 row headers, and fails with 4 column headers.
        cmdOK.Enabled = t IsNot Nothing AndAlso t.NoCols = dispdat.hdrsCol.Length AndAlso t.NoRows <= dispdat.hdrsRow.Length
        lblStatus.Text = If(cmdOK.Enabled, "", "The regional data table does not match its headers.")
    End Sub

    Private Sub RegionalDataEntryForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' cmdOK starts enabled, so the grid is checked only if testData ran before the form was
        ' shown; when the check failed the grid stays empty.
        If Not cmdOK.Enabled Then Exit Sub
        For Each h As String In dispdat.hdrsCol
            dgv.Columns.Add(h, h)
        Next
        For i As Integer = 0 To dispdat.BaseTable.NoRows - 1
            ' AllowUserToAddRows is off, so there is no new-row line and grid row i stays table
            ' row i, which cmdOK_Click depends on.
            dgv.Rows.Add()
            dgv.Rows(i).HeaderCell.Value = dispdat.hdrsRow(i)
            For j As Integer = 0 To dispdat.BaseTable.NoCols - 1
                dgv(j, i).Value = dispdat.BaseTable(i, j)
            Next
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Commits a cell still being edited so its typed text is what gets read below.
        dgv.EndEdit()
        For i As Integer = 0 To dispdat.BaseTable.NoRows - 1
            For j As Integer = 0 To dispdat.BaseTable.NoCols - 1
                ' The text is parsed in the current culture; the indexed cell is passed by copy-in
                ' and copy-out, so an empty or unparsable cell is stored as 0.
                Double.TryParse(CStr(dgv(j, i).Value), dispdat.BaseTable(i, j))
            Next
        Next
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
