' Reads one year's workbook of national and per-state figures through the Jet OLE DB Excel driver
' and writes them as tagged, tab-separated text into a RichTextBox. All the work happens in the
' constructor. It takes the year from the file name and opens one OleDbConnection. It then reads
' fixed cell ranges from the USA sheet into a national block, and loops over StateCodes to read
' the same layout from each state's sheet. Each range is filled into a DataTable by an
' OleDbDataAdapter, turned into a Double array by DT1Dbl, and appended in a fixed tag order. A
' failure inside the Try stops the output where it is and shows the message.
Imports System.Data.OleDb 'For excel reading
''' <summary>
''' Holds no state besides its public arrays and dictionary, so building a new instance is the only
''' way to run the conversion. Each construction appends a complete year block (or a partial one on
''' error) to the RichTextBox it is given.
''' </summary>
Public Class LoadDemoData
    'Constants
    Public StateCodes As String() = {"AL", "AK", "AZ", "AR", "CA", "CO", "CT", _
                                     "DC", "DE", "FL", "GA", "HI", "ID", "IL", _
                                     "IN", "IA", "KS", "KY", "LA", "ME", "MD", _
                                     "MA", "MI", "MN", "MS", "MO", "MT", "NE", _
                                     "NV", "NH", "NJ", "NY", "NC", "ND", "NM", _
                                     "OH", "OK", "OR", "PA", "RI", "SC", _
                                     "SD", "TN", "TX", "UT", "VT", "VA", "WA", "WV", "WI", "WY"}
    Public Years As String() = {"1998", "1999", "2000", "2001", "2002", "2003", "2004", _
    "2005", "2006", "2007"}
    ''' <summary>
    ''' A new empty dictionary is created at the start of every construction, before setStatesNames
    ''' runs. No other shown code reads it.
    ''' </summary>
    Public StatesList As Dictionary(Of String, String)

    ''' <summary>
    ''' sfname is the full workbook path and is used both as the Data Source and as the source of
    ''' the year. bedat is passed ByRef but is never reassigned; the constructor only appends to it,
    ''' so text already in the box is kept and this year's block follows it.
    ''' </summary>
    Sub New(ByRef bedat As RichTextBox, ByVal sfname As String)

        ' Open connection with the database. 
        StatesList = New Dictionary(Of String, String)
        ' Declared outside the Try so that Finally can reach them. Both start as Nothing, so
        ' Finally skips them if the failure happens before they are assigned.
        Dim connection As OleDbConnection = Nothing
        Dim command As OleDbDataAdapter = Nothing
        ' Created here rather than inside the Try so that ddt.Dispose in Finally always has an
        ' object to act on.
        Dim ddt As New DataTable
        setStatesNames()

        '-------------------------------------------------------------
        'Year Input    
        Dim sYear As String = sfname.Substring(sfname.Length - 12, 4)
        ' These "#" header lines are written before the workbook is opened, so they appear even
        ' when opening fails.
        bedat.AppendText("# =====================================" + vbCrLf)
        Dim sHead As String = "# year " + sYear + vbCrLf
        bedat.AppendText(sHead)


        ' MsgBox is modal, so nothing is read until the user dismisses the box showing the path.
        MsgBox(sfname)
        Try

            'Data Input
            Dim sfDatExcel As String = sfname
            ' Jet 4.0 with "Excel 8.0" reads the .xls format. HDR=NO makes the first row of every
            ' queried range a data row rather than column names; without it, each single-row range
            ' used below would come back with no data rows. The path is pasted inside single
            ' quotes, so a path that itself contains a quote breaks the string.
            connection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source='" + sfDatExcel + "';Extended Properties=""Excel 8.0;HDR=NO""")
            connection.Open()

            sHead = "<year>" + vbCrLf
            bedat.AppendText(sHead)

            ' The "<value YYYY>" line labels the block with the year taken from the file name and
            ' has no closing tag. The same pattern is used for each state's code below.
            sHead = "<value " + sYear + ">" + vbCrLf
            bedat.AppendText(sHead)


            'Data Cell Ranges as string arrays---------------
            'Value Added Table (3 lines) 
            sHead = "<national>" + vbCrLf
            bedat.AppendText(sHead)

            sHead = "<tableVA>" + vbCrLf
            bedat.AppendText(sHead)
            Dim i8 As Integer
            ' National value-added block: sheet rows 8 to 10, columns B to L (11 cells per row),
            ' one output line per sheet row.
            For i As Integer = 8 To 10

                ' "[USA$B8:L8]" is the Jet syntax for a cell range on the sheet named USA. The row
                ' number is concatenated in, so each pass queries exactly one row.
                command = New OleDbDataAdapter("SELECT  * FROM [USA$B" & i & ":L" & i & "]", connection)
                ' A fresh table is needed for each Fill because Fill appends rows to an existing
                ' DataTable. Reusing one table would make each array carry the earlier rows as
                ' well.
                ddt = New DataTable
                command.Fill(ddt)
                Dim DblVals As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable

                ' Writes every element but the last followed by a tab. If DT1Dbl returns an empty
                ' array, the index Length - 1 = -1 on the following line throws, and the Catch
                ' ends the whole conversion.
                For i8 = 0 To DblVals.Length - 2
                    bedat.AppendText(DblVals(i8) & vbTab)
                Next
                ' The last value is also followed by a tab, so every national table line ends with
                ' a trailing tab before the CRLF. Anything parsing this output must allow for that
                ' empty last field.
                bedat.AppendText(DblVals(DblVals.Length - 1) & vbTab)
                bedat.AppendText(vbCrLf)
            Next i
            sHead = "</tableVA>" + vbCrLf
            bedat.AppendText(sHead)

            'ValueUse Table (13 lines) 
            Dim iA As Integer
            sHead = "<tableUse>" + vbCrLf
            bedat.AppendText(sHead)

            ' Use table: sheet rows 11 to 23 (13 lines), columns B to L, written in the same way
            ' as the value-added rows.
            For i As Integer = 11 To 23

                command = New OleDbDataAdapter("SELECT  * FROM [USA$B" & i & ":L" & i & "]", connection)
                ddt = New DataTable
                command.Fill(ddt)
                Dim DblVals As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable

                For iA = 0 To DblVals.Length - 2
                    bedat.AppendText(DblVals(iA) & vbTab)
                Next
                bedat.AppendText(DblVals(DblVals.Length - 1) & vbTab)
                bedat.AppendText(vbCrLf)
            Next i
            sHead = "</tableUse>" + vbCrLf
            bedat.AppendText(sHead)

            'ValueMake Table (11 lines)
            Dim iC As Integer
            sHead = "<tableMake>" + vbCrLf
            bedat.AppendText(sHead)
            ' Make table: sheet rows 24 to 34 (11 lines). It reads to column N, so each line has
            ' 13 cells, two more than the previous tables.
            For i As Integer = 24 To 34

                command = New OleDbDataAdapter("SELECT  * FROM [USA$B" & i & ":N" & i & "]", connection)
                ddt = New DataTable
                command.Fill(ddt)
                Dim DblVals As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable

                For iC = 0 To DblVals.Length - 2
                    bedat.AppendText(DblVals(iC) & vbTab)
                Next
                bedat.AppendText(DblVals(DblVals.Length - 1) & vbTab)
                bedat.AppendText(vbCrLf)
            Next i
            sHead = "</tableMake>" + vbCrLf
            bedat.AppendText(sHead)

            'ValueFinalDemand Table(13 +1 lines) 

            sHead = "<tableFinDem>" + vbCrLf
            bedat.AppendText(sHead)
            Dim iE As Integer
            ' Final-demand table: sheet rows 35 to 47 (13 lines), columns B to M, giving 12 cells
            ' per line.
            For i As Integer = 35 To 47

                command = New OleDbDataAdapter("SELECT  * FROM [USA$B" & i & ":M" & i & "]", connection)
                ddt = New DataTable
                command.Fill(ddt)
                Dim DblVals As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable

                For iE = 0 To DblVals.Length - 2
                    bedat.AppendText(DblVals(iE) & vbTab)
                Next
                bedat.AppendText(DblVals(DblVals.Length - 1) & vbTab)
                bedat.AppendText(vbCrLf)
            Next i
            sHead = "</tableFinDem>" + vbCrLf
            bedat.AppendText(sHead)

            'Table Imports 1 line
            sHead = "<tableImp>" + vbCrLf
            bedat.AppendText(sHead)

            ' Single fixed row 48, columns B to N (13 cells), written as one line with the same
            ' trailing-tab layout.
            command = New OleDbDataAdapter("SELECT  * FROM [USA$B48:N48]", connection)
            ddt = New DataTable
            command.Fill(ddt)
            Dim DblValsImp As Double() = DT1Dbl(ddt)
            Dim [iF] As Integer
            For [iF] = 0 To DblValsImp.Length - 2
                bedat.AppendText(DblValsImp([iF]) & vbTab)
            Next
            bedat.AppendText(DblValsImp(DblValsImp.Length - 1) & vbTab)
            bedat.AppendText(vbCrLf)

            ddt.Dispose()
            ddt = New DataTable
            sHead = "</tableImp>" + vbCrLf
            bedat.AppendText(sHead)

            'EmploymentTable 1 line B49:L49
            sHead = "<tableEmployment>" + vbCrLf
            bedat.AppendText(sHead)

            ' Single fixed row 49, columns B to L (11 cells).
            command = New OleDbDataAdapter("SELECT  * FROM [USA$B49:L49]", connection)
            ddt = New DataTable
            command.Fill(ddt)
            Dim DblValsEmpl As Double() = DT1Dbl(ddt)
            Dim iG As Integer
            For iG = 0 To DblValsEmpl.Length - 2
                bedat.AppendText(DblValsEmpl(iG) & vbTab)
            Next
            bedat.AppendText(DblValsEmpl(DblValsEmpl.Length - 1) & vbTab)
            bedat.AppendText(vbCrLf)

            ddt.Dispose()
            ddt = New DataTable
            sHead = "</tableEmployment>" + vbCrLf
            bedat.AppendText(sHead)

            'Table_FTE_Ratw - 1 line B50:L50
            sHead = "<tableFTE_Ratio>" + vbCrLf
            bedat.AppendText(sHead)

            ' Single fixed row 50, columns B to L (11 cells).
            command = New OleDbDataAdapter("SELECT  * FROM [USA$B50:L50]", connection)
            ddt = New DataTable
            command.Fill(ddt)
            Dim DblValsFRTE As Double() = DT1Dbl(ddt)
            Dim iH As Integer
            For iH = 0 To DblValsFRTE.Length - 2
                bedat.AppendText(DblValsFRTE(iH) & vbTab)
            Next
            bedat.AppendText(DblValsFRTE(DblValsFRTE.Length - 1) & vbTab)
            bedat.AppendText(vbCrLf)

            ddt.Dispose()
            ddt = New DataTable
            sHead = "</tableFTE_Ratio>" + vbCrLf
            bedat.AppendText(sHead)

            'tablePersonalIncome - National
            sHead = "<tablePersonalIncome>" + vbCrLf
            bedat.AppendText(sHead)

            ' A one-cell range. Only element 0 is written, followed directly by a CRLF with no
            ' trailing tab, unlike the multi-cell rows above.
            command = New OleDbDataAdapter("SELECT  * FROM [USA$B51:B51]", connection)
            ddt = New DataTable
            command.Fill(ddt)
            Dim DblValsPersnlInc As Double() = DT1Dbl(ddt)
            bedat.AppendText(DblValsPersnlInc(0) & vbCrLf)

            ddt.Dispose()
            ddt = New DataTable
            sHead = "</tablePersonalIncome>" + vbCrLf
            bedat.AppendText(sHead)


            'tableDisposableIncome 
            sHead = "<tableDisposableIncome>" + vbCrLf
            bedat.AppendText(sHead)

            ' Row 52 is also a single cell and is written the same way as row 51.
            command = New OleDbDataAdapter("SELECT  * FROM [USA$B52:B52]", connection)
            ddt = New DataTable
            command.Fill(ddt)
            Dim DblValsDispblInc As Double() = DT1Dbl(ddt)
            bedat.AppendText(DblValsDispblInc(0) & vbCrLf)

            ddt.Dispose()
            ddt = New DataTable
            sHead = "</tableDisposableIncome>" + vbCrLf
            bedat.AppendText(sHead)

            'tableTotFedExp_2005 
            sHead = "<tableTotFedExp_2005>" + vbCrLf
            ' The year in this tag and in the row 54 tag is part of fixed text. It does not follow
            ' sYear, so it stays the same for every workbook.
            bedat.AppendText(sHead)

            command = New OleDbDataAdapter("SELECT  * FROM [USA$B53:B53]", connection)
            ddt = New DataTable
            command.Fill(ddt)
            Dim DblValsTotFedExp1 As Double() = DT1Dbl(ddt)
            bedat.AppendText(DblValsTotFedExp1(0) & vbCrLf)

            ddt.Dispose()
            ddt = New DataTable
            sHead = "</tableTotFedExp_2005>" + vbCrLf
            bedat.AppendText(sHead)

            'tableTotSLExp_2008 
            sHead = "<tableTotSLExp_2008>" + vbCrLf
            bedat.AppendText(sHead)

            command = New OleDbDataAdapter("SELECT  * FROM [USA$B54:B54]", connection)
            ddt = New DataTable
            command.Fill(ddt)
            Dim DblValsTotStLocExp2 As Double() = DT1Dbl(ddt)
            bedat.AppendText(DblValsTotStLocExp2(0) & vbCrLf)

            ddt.Dispose()
            ddt = New DataTable
            sHead = "</tableTotSLExp_2008>" + vbCrLf
            bedat.AppendText(sHead)

            'end of the National part 
            sHead = "</national>" + vbCrLf
            bedat.AppendText(sHead)



            'Start of the State data  -----------------------------
            sHead = "<statedata>" + vbCrLf
            bedat.AppendText(sHead)
            ' One block per code in StateCodes (51 entries). Each code must be the exact name of a
            ' sheet in the workbook. A missing sheet makes Fill throw, the Catch shows the
            ' message, and the remaining codes are skipped.
            For Each sStatename As String In StateCodes
                sHead = "<state>" + vbCrLf + vbTab + "<value " + sStatename + ">" + vbCrLf
                bedat.AppendText(sHead)
                ' The first query for each state creates a new adapter. The later reads for that
                ' state reuse it by changing only SelectCommand.CommandText, which keeps the same
                ' connection. C2:C11 is a ten-row, one-column range.
                command = New OleDbDataAdapter("SELECT  * FROM [" + sStatename + "$C2:C11]", connection)
                ddt = New DataTable
                command.Fill(ddt)
                Dim DblValsC2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                ' Rows 16 to 19 (four rows) of the same column. Each of columns C, D, E, F, G, I,
                ' J, K, L and M is read in this same way: rows 2 to 11, rows 16 to 19, and the
                ' single cell in row 13.
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$C16:C19]"
                command.Fill(ddt)
                Dim DblValsC16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                ' Row 13 is read as a one-cell range, and only its element 0 is used, in one of
                ' the "TotalGov" lines.
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$C13:C13]"
                command.Fill(ddt)
                Dim DblValsTotEC1 As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$D2:D11]"
                command.Fill(ddt)
                Dim DblValsD2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$D16:D19]"
                command.Fill(ddt)
                Dim DblValsD16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$D13:D13]"
                command.Fill(ddt)
                Dim DblValsTotEC1Ad As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$E2:E11]"
                command.Fill(ddt)
                Dim DblValsE2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$E16:E19]"
                command.Fill(ddt)
                Dim DblValsE16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$E13:E13]"
                command.Fill(ddt)
                Dim DblValsTotEGESL As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$F2:F11]"
                command.Fill(ddt)
                Dim DblValsF2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$F16:F19]"
                command.Fill(ddt)
                Dim DblValsF16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$F13:F13]"
                command.Fill(ddt)
                Dim DblValsTotEESL As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$G2:G11]"
                command.Fill(ddt)
                Dim DblValsG2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$G16:G19]"
                command.Fill(ddt)
                Dim DblValsG16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$G13:G13]"
                command.Fill(ddt)
                Dim DblValsTotNB As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                ' Column M is always written beside column G below. Each output pair takes its
                ' second value from the column six letters to the right of the first: C with I, D
                ' with J, E with K, F with L, and G with M.
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$M2:M11]"
                command.Fill(ddt)
                Dim DblValsM2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$M16:M19]"
                command.Fill(ddt)
                Dim DblValsM16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$M13:M13]"
                command.Fill(ddt)
                Dim DblValsTotNB_Ad As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$L2:L11]"
                command.Fill(ddt)
                Dim DblValsL2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$L16:L19]"
                command.Fill(ddt)
                Dim DblValsL16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$L13:L13]"
                command.Fill(ddt)
                Dim DblValsTotNT As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$K2:K11]"
                command.Fill(ddt)
                Dim DblValsK2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$K16:K19]"
                command.Fill(ddt)
                Dim DblValsK16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$K13:K13]"
                command.Fill(ddt)
                Dim DblValsTotNT_Ad As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$J2:J11]"
                command.Fill(ddt)
                Dim DblValsJ2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$J16:J19]"
                command.Fill(ddt)
                Dim DblValsJ16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$J13:J13]"
                command.Fill(ddt)
                Dim DblValsTotNGE As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$I2:I11]"
                command.Fill(ddt)
                Dim DblValsI2_11 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$I16:I19]"
                command.Fill(ddt)
                Dim DblValsI16_19 As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$I13:I13]"
                command.Fill(ddt)
                Dim DblValsTotNGE_Ad As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                ' B21 to B24 are four single-cell values. They are written in a different order
                ' from the one they are read in: B21, then B23, then B24, and B22 last under
                ' stateDisposableIncome.
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$B21:B21]"
                command.Fill(ddt)
                Dim DblValsStPersonalIncome As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$B22:B22]"
                command.Fill(ddt)
                Dim DblValsStTotDispos As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$B23:B23]"
                command.Fill(ddt)
                Dim DblValsStTotFedExp As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                ddt = New DataTable
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$B24:B24]"
                command.Fill(ddt)
                Dim DblValsStTotSLExp As Double() = DT1Dbl(ddt)
                ddt.Dispose()

                'Employment multipliers
                command.SelectCommand.CommandText = "SELECT  * FROM [" + sStatename + "$B82:BT82]"
                command.Fill(ddt)
                Dim DblValsSt_EmpMult As Double() = DT1Dbl(ddt)
                ddt.Dispose()
                ddt = New DataTable
                'Start of the Data write into bedat 
                'StatePersonalIncome   
                sHead = "<statePersonalIncome>" + vbCrLf
                bedat.AppendText(sHead)
                ' Concatenating a Double with & formats it in the current culture. The decimal
                ' separator therefore depends on the machine; the sample values in the comments
                ' use a comma.
                sHead = vbTab & DblValsStPersonalIncome(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</statePersonalIncome>" + vbCrLf
                bedat.AppendText(sHead)

                '        <stateTotFedExp>
                '            149699,62
                '        </stateTotFedExp>
                sHead = "<stateTotFedExp>" + vbCrLf
                bedat.AppendText(sHead)
                sHead = vbTab & DblValsStTotFedExp(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</stateTotFedExp>" + vbCrLf
                bedat.AppendText(sHead)
                '        <stateTotSLEExp>
                '            141037,98
                '        </stateTotSLEExp>
                sHead = "<stateTotSLEExp>" + vbCrLf
                bedat.AppendText(sHead)
                sHead = vbTab & DblValsStTotSLExp(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</stateTotSLEExp>" + vbCrLf
                bedat.AppendText(sHead)
                '        <stateDisposableIncome>
                '            120542,03
                '        </stateDisposableIncome>
                sHead = "<stateDisposableIncome>" + vbCrLf
                bedat.AppendText(sHead)
                sHead = vbTab & DblValsStTotDispos(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</stateDisposableIncome>" + vbCrLf
                bedat.AppendText(sHead)
                '       <stateEmploymentBase>
                '3634221	
                '3556923	
                '</stateEmploymentBase>
                sHead = "<stateEmploymentBase>" + vbCrLf
                bedat.AppendText(sHead)
                ' The upper bound is Length - 4. With the ten values from G2:G11 this writes
                ' indices 0 to 6, and the next loop writes the remaining 7 to 9. Each line pairs
                ' G(i) with M(i) at the same index, so M must return at least as many values as G.
                For i As Integer = 0 To DblValsG2_11.Length - 3 - 1
                    sHead = vbTab & DblValsG2_11(i) & vbTab & DblValsM2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateEmploymentBase>" + vbCrLf
                bedat.AppendText(sHead)

                '            <stateEmploymentExpandedGov>
                '          2668589	
                '356681	
                '</stateEmploymentExpandedGov>
                sHead = "<stateEmploymentExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Last three elements of the same arrays. With 10 values, Length - 3 = 7, so
                ' indices 7, 8 and 9 are written.
                For i As Integer = DblValsG2_11.Length - 3 To DblValsG2_11.Length - 1
                    sHead = vbTab & DblValsG2_11(i) & vbTab & DblValsM2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateEmploymentExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)

                '            <stateEmploymentAdjustedGov>
                '231854	
                '593078	
                '446838	
                '</stateEmploymentAdjustedGov>
                sHead = "<stateEmploymentAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Runs over the whole rows 16 to 19 result (four lines when four values come
                ' back), pairing G with M at each index.
                For i As Integer = 0 To DblValsG16_19.Length - 1
                    sHead = vbTab & DblValsG16_19(i) & vbTab & DblValsM16_19(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateEmploymentAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)


                '            <stateEmploymentTotalGov>
                '	1270920	
                '	1221916	
                '</stateEmploymentTotalGov>
                sHead = "<stateEmploymentTotalGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Pairs the single row 13 values of columns G and M.
                sHead = vbTab & DblValsTotNB(0) & vbTab & DblValsTotNB_Ad(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</stateEmploymentTotalGov>" + vbCrLf
                bedat.AppendText(sHead)

                '    <stateECBase>
                '	214635	
                '	236130	
                '	</stateECBase>
                sHead = "<stateECBase>" + vbCrLf
                bedat.AppendText(sHead)
                ' Same split as the employment block, pairing column C with column I: indices 0 to
                ' 6 here, and the last three in the next loop.
                For i As Integer = 0 To DblValsC2_11.Length - 3 - 1
                    sHead = vbTab & DblValsC2_11(i) & vbTab & DblValsI2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateECBase>" + vbCrLf
                bedat.AppendText(sHead)

                '                    <stateECExpandedGov>
                '        426476	
                '	326569	
                '	</stateECExpandedGov>
                sHead = "<stateECExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' With 10 values, writes indices 7 to 9 of C and I.
                For i As Integer = DblValsC2_11.Length - 3 To DblValsC2_11.Length - 1
                    sHead = vbTab & DblValsC2_11(i) & vbTab & DblValsI2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateECExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)

                '    <stateECAdjustedGov>
                '	70675	
                '	87206	
                '	89033	
                '	</stateECAdjustedGov>

                sHead = "<stateECAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Rows 16 to 19 of C paired with I.
                For i As Integer = 0 To DblValsC16_19.Length - 1
                    sHead = vbTab & DblValsC16_19(i) & vbTab & DblValsI16_19(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateECAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)

                '        <stateECTotalGov>
                '	59093	
                '	72469	
                '</stateECTotalGov>
                sHead = "<stateECTotalGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Row 13 of C paired with row 13 of I.
                sHead = vbTab & DblValsTotEC1(0) & vbTab & DblValsTotNGE_Ad(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</stateECTotalGov>" + vbCrLf
                bedat.AppendText(sHead)

                '    <stateTBase>
                '	58606	
                '55024
                '	</stateTBase>

                sHead = "<stateTBase>" + vbCrLf
                bedat.AppendText(sHead)
                ' Column F paired with column L, first Length - 3 values.
                For i As Integer = 0 To DblValsF2_11.Length - 3 - 1
                    sHead = vbTab & DblValsF2_11(i) & vbTab & DblValsL2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateTBase>" + vbCrLf
                bedat.AppendText(sHead)

                '     <stateTExpandedGov>
                '50803	
                '37357	
                '</stateTExpandedGov>
                sHead = "<stateTExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Last three values of F and L.
                For i As Integer = DblValsF2_11.Length - 3 To DblValsF2_11.Length - 1
                    sHead = vbTab & DblValsF2_11(i) & vbTab & DblValsL2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateTExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)

                '    <stateTAdjustedGov>
                '18970	
                '7827	
                '9046	
                '</stateTAdjustedGov>

                sHead = "<stateTAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Rows 16 to 19 of F paired with L.
                For i As Integer = 0 To DblValsF16_19.Length - 1
                    sHead = vbTab & DblValsF16_19(i) & vbTab & DblValsL16_19(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateTAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)

                '	<stateTTotalGov>
                '	20226	
                '8796	
                '	</stateTTotalGov>
                sHead = "<stateTTotalGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Row 13 of F paired with row 13 of L.
                sHead = vbTab & DblValsTotEESL(0) & vbTab & DblValsTotNT(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</stateTTotalGov>" + vbCrLf
                bedat.AppendText(sHead)

                '	<stateGOSBase>
                '	57369	
                '28330	
                '	</stateGOSBase>

                sHead = "<stateGOSBase>" + vbCrLf
                bedat.AppendText(sHead)
                ' Column E paired with column K, leaving the last three values for the next block.
                For i As Integer = 0 To DblValsE2_11.Length - 3 - 1 'because of total gov exp
                    sHead = vbTab & DblValsE2_11(i) & vbTab & DblValsK2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateGOSBase>" + vbCrLf
                bedat.AppendText(sHead)
                '	<stateGOSExpandedGov>
                '	-125507	
                '-361430	
                '	</stateGOSExpandedGov>
                sHead = "<stateGOSExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Last three values of E and K.
                For i As Integer = DblValsE2_11.Length - 3 To DblValsE2_11.Length - 1
                    sHead = vbTab & DblValsE2_11(i) & vbTab & DblValsK2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateGOSExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)
                '	<stateGOSAdjustedGov>
                '	14934	
                '30754	
                '31388	
                '	</stateGOSAdjustedGov>
                sHead = "<stateGOSAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Rows 16 to 19 of E paired with K.
                For i As Integer = 0 To DblValsE16_19.Length - 1
                    sHead = vbTab & DblValsE16_19(i) & vbTab & DblValsK16_19(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateGOSAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)

                '    <stateGOSTotalGov>
                '	24928	
                '27333	
                '	</stateGOSTotalGov>
                sHead = "<stateGOSTotalGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Row 13 of E paired with row 13 of K.
                sHead = vbTab & DblValsTotEGESL(0) & vbTab & DblValsTotNT_Ad(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</stateGOSTotalGov>" + vbCrLf
                bedat.AppendText(sHead)


                '    <stateGDPBase>
                '231088	
                '235047	
                '	</stateGDPBase>
                sHead = "<stateGDPBase>" + vbCrLf
                bedat.AppendText(sHead)
                ' Column D paired with column J. With ten values this writes indices 0 to 6.
                For i As Integer = 0 To DblValsD2_11.Length - 3 - 1 'because of total gov exp
                    sHead = vbTab & DblValsD2_11(i) & vbTab & DblValsJ2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateGDPBase>" + vbCrLf
                bedat.AppendText(sHead)
                '	<stateGDPExpandedGov>
                '	-32120	
                '	-29516	
                '	</stateGDPExpandedGov>

                sHead = "<stateGDPExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Last three values of D and J.
                For i As Integer = DblValsD2_11.Length - 3 To DblValsD2_11.Length - 1
                    sHead = vbTab & DblValsD2_11(i) & vbTab & DblValsJ2_11(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateGDPExpandedGov>" + vbCrLf
                bedat.AppendText(sHead)

                '    <stateGDPAdjustedGov>
                '	18169	
                '	30634	
                '	30996	
                '	</stateGDPAdjustedGov>
                sHead = "<stateGDPAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Rows 16 to 19 of D paired with J.
                For i As Integer = 0 To DblValsD16_19.Length - 1
                    sHead = vbTab & DblValsD16_19(i) & vbTab & DblValsJ16_19(i) & vbCrLf
                    bedat.AppendText(sHead)
                Next i
                sHead = "</stateGDPAdjustedGov>" + vbCrLf
                bedat.AppendText(sHead)

                '	<stateGDPTotalGov>
                '	9259	
                '	12539	
                '	</stateGDPTotalGov>

                sHead = "<stateGDPTotalGov>" + vbCrLf
                bedat.AppendText(sHead)
                ' Row 13 of D paired with row 13 of J, completing the last group for the state.
                sHead = vbTab & DblValsTotEC1Ad(0) & vbTab & DblValsTotNGE(0) & vbCrLf
                bedat.AppendText(sHead)
                sHead = "</stateGDPTotalGov>" + vbCrLf
                bedat.AppendText(sHead)

                ' Closes the block opened with "<state>" and the state's "<value>" label line; the
                ' next code starts a new block.
                sHead = "</state>" + vbCrLf
                bedat.AppendText(sHead)
            Next sStatename
            sHead = "</statedata>" + vbCrLf
            bedat.AppendText(sHead)

            ' Reached only when every national and state read succeeded. After a failure the text
            ' ends mid-block, with no closing tags.
            sHead = "</year>" + vbCrLf
            bedat.AppendText(sHead)

        Catch ex As Exception
            ' The exception is shown and not rethrown, so the constructor returns normally. The
            ' caller cannot tell a complete result from a partial one except by reading the text.
            MsgBox(ex.Message)
        Finally
            ' Runs on both success and failure. Only the adapter currently held in command is
            ' disposed, along with the last DataTable assigned to ddt.
            If connection IsNot Nothing Then connection.Close()
            If command IsNot Nothing Then command.Dispose()
            ddt.Dispose()
        End Try
    End Sub

End Class
