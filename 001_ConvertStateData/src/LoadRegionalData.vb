' Converts one year's regional workbook into a block of tagged, tab-separated text and appends it
' to a RichTextBox. LoadDefaults takes the year from the file name it is given and opens
' RegionalData<year>.xls in the current directory through the Jet OLE DB Excel driver. It reads
' cell ranges from the USA sheet first, then from one sheet for each code in StateCodes. Every
' range goes through DT1Dbl, which flattens a one-row or one-column DataTable into a Double array.
' The arrays are then written between opening and closing tags in a fixed order. StateCodes and
' StatesList are module-level state, and setStatesNames rebuilds the dictionary at the start of
' each load.
Imports System.Data.OleDb


Module LoadRegionalData

    ''' <summary>
    ''' Appends one year block to bedat and never clears it, so calling this again for another year
    ''' adds after the existing text. sfname is used only for its year digits and is never opened.
    ''' Its last eight characters must be four year digits followed by four more characters.
    ''' </summary>
    Public Sub LoadDefaults(ByRef bedat As RichTextBox, ByVal sfname As String)
        Dim conn As OleDbConnection = Nothing
        Dim sqlCmd As OleDbDataAdapter = Nothing
        Dim dt As New DataTable
        Dim workstr As String
        Dim fileyear As String
        ' setStatesNames clears the dictionary before refilling it, so repeated loads do not raise
        ' duplicate-key errors.
        setStatesNames()
        ' Takes four characters starting eight from the end. For "states2005.txt" (length 14) the
        ' start index is 6, giving "2005". A name shorter than eight characters throws
        ' ArgumentOutOfRangeException here. That is outside the Try, so the exception reaches the
        ' caller instead of the message boxes.
        fileyear = sfname.Substring(sfname.Length - 8, 4)

        ' The "#" header lines are written before the workbook is opened, so they stay in the text
        ' box even when opening fails.
        bedat.AppendText("# =====================================" & vbCrLf)
        workstr = "# year " & fileyear & vbCrLf
        bedat.AppendText(workstr)

        Try
            ' CurDir() is the process's working directory, not necessarily the executable's
            ' folder. With year "2005" the workbook looked for is the working directory followed
            ' by \RegionalData2005.xls.
            Dim filename As String = CurDir() & "\RegionalData" & fileyear & ".xls"
            ' Jet 4.0 with "Excel 8.0" reads .xls workbooks. HDR=NO makes the first row of every
            ' selected range data rather than column names, which is why even a one-cell range
            ' comes back as one data row. The path is wrapped in single quotes so it is read as a
            ' single connection-string value.
            conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source='" & filename & "';Extended Properties=""Excel 8.0;HDR=NO""")
            conn.Open()
            ' i and j are shared by every loop below. In the per-state output loops, i indexes
            ' arrays rather than sheet rows.
            Dim i, j As Integer
            ' The block opens with <year> and a <value> line holding the four-digit year. The
            ' matching </year> is written only after the national part and every state have been
            ' read without error.
            workstr = "<year>" & vbCrLf
            bedat.AppendText(workstr)
            workstr = "<value " & fileyear & ">" & vbCrLf
            bedat.AppendText(workstr)

            'Add national data
            workstr = "<national>" & vbCrLf
            bedat.AppendText(workstr)

            'Create national value arrays
            workstr = "<tableVA>" & vbCrLf
            bedat.AppendText(workstr)
            ' Each sheet row becomes one output line. [USA$B8:BR8] selects row 8 from column B to
            ' BR (columns 2 to 70), so DT1Dbl takes its one-row branch and returns 69 values. Rows
            ' 8 to 10 therefore give three lines.
            For i = 8 To 10
                sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B" & i & ":BR" & i & "]", conn)
                ' A fresh DataTable is needed before each Fill. Fill adds rows to whatever table
                ' it is given, so a reused table would hand DT1Dbl several rows and switch it to
                ' its column-reading branch.
                dt = New DataTable
                sqlCmd.Fill(dt)
                ' dat is declared inside each For body, so every loop can reuse the name. The
                ' single-row reads further down sit directly in the Try block and therefore need
                ' distinct names, natDat2 to natDat9.
                Dim dat() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                ' The last value is written separately, but it is still followed by a tab. Every
                ' line of these tables therefore ends with a tab before the CRLF, and any reader
                ' of this text must accept that trailing separator.
                For j = 0 To dat.Length - 2
                    bedat.AppendText(dat(j) & vbTab)
                Next
                bedat.AppendText(dat(dat.Length - 1) & vbTab)
                bedat.AppendText(vbCrLf)

            Next

            workstr = "</tableVA>" & vbCrLf
            bedat.AppendText(workstr)

            'Create national Use array
            workstr = "<tableUse>" & vbCrLf
            bedat.AppendText(workstr)

            ' Same single-row layout for sheet rows 11 to 81: 71 lines of 69 values each.
            For i = 11 To 81
                sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B" & i & ":BR" & i & "]", conn)
                dt = New DataTable
                sqlCmd.Fill(dt)
                Dim dat() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                For j = 0 To dat.Length - 2
                    bedat.AppendText(dat(j) & vbTab)
                Next
                bedat.AppendText(dat(dat.Length - 1) & vbTab)
                bedat.AppendText(vbCrLf)

            Next

            workstr = "</tableUse>" & vbCrLf
            bedat.AppendText(workstr)

            'Create national make array
            workstr = "<tableMake>" & vbCrLf
            bedat.AppendText(workstr)

            ' This range ends at BT (column 72) instead of BR. Each of the 69 rows from 82 to 150
            ' therefore carries 71 values, two more than a Use row.
            For i = 82 To 150
                sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B" & i & ":BT" & i & "]", conn)
                dt = New DataTable
                sqlCmd.Fill(dt)
                Dim dat() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                For j = 0 To dat.Length - 2
                    bedat.AppendText(dat(j) & vbTab)
                Next
                bedat.AppendText(dat(dat.Length - 1) & vbTab)
                bedat.AppendText(vbCrLf)

            Next

            workstr = "</tableMake>" & vbCrLf
            bedat.AppendText(workstr)

            'Create national final demand array
            workstr = "<tableFinDem>" & vbCrLf
            bedat.AppendText(workstr)
            ' B to K spans columns 2 to 11, so each of the 71 rows from 151 to 221 has 10 values.
            For i = 151 To 221
                sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B" & i & ":K" & i & "]", conn)
                dt = New DataTable
                sqlCmd.Fill(dt)
                Dim dat() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                For j = 0 To dat.Length - 2
                    bedat.AppendText(dat(j) & vbTab)
                Next
                bedat.AppendText(dat(dat.Length - 1) & vbTab)
                bedat.AppendText(vbCrLf)

            Next

            workstr = "</tableFinDem>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "<tableImp>" & vbCrLf
            bedat.AppendText(workstr)

            ' Row 222 across B:BT gives one line of 71 values, the same width as a Make row.
            sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B222:BT222]", conn)
            dt = New DataTable
            sqlCmd.Fill(dt)
            Dim natDat2() As Double = DT1Dbl(dt)
            For j = 0 To natDat2.Length - 2
                bedat.AppendText(natDat2(j) & vbTab)
            Next
            bedat.AppendText(natDat2(natDat2.Length - 1) & vbTab)
            bedat.AppendText(vbCrLf)
            dt.Dispose()
            dt = New DataTable

            workstr = "</tableImp>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "<tablePCE>" & vbCrLf
            bedat.AppendText(workstr)

            ' PCE is read from row 229 but written before the rows 223 and 224 that follow. The
            ' order of these tags therefore does not follow sheet row order.
            sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B229:BT229]", conn)
            dt = New DataTable
            sqlCmd.Fill(dt)
            Dim natDat3() As Double = DT1Dbl(dt)
            For j = 0 To natDat3.Length - 2
                bedat.AppendText(natDat3(j) & vbTab)
            Next
            bedat.AppendText(natDat3(natDat3.Length - 1) & vbTab)
            bedat.AppendText(vbCrLf)
            dt.Dispose()
            dt = New DataTable

            workstr = "</tablePCE>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "<tableEmployment>" & vbCrLf
            bedat.AppendText(workstr)

            ' Rows 223 and 224 span B:BR, so each gives 69 values, matching the VA and Use width
            ' rather than the 71 of Make.
            sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B223:BR223]", conn)
            dt = New DataTable
            sqlCmd.Fill(dt)
            Dim natDat4() As Double = DT1Dbl(dt)
            For j = 0 To natDat4.Length - 2
                bedat.AppendText(natDat4(j) & vbTab)
            Next
            bedat.AppendText(natDat4(natDat4.Length - 1) & vbTab)
            bedat.AppendText(vbCrLf)
            dt.Dispose()
            dt = New DataTable

            workstr = "</tableEmployment>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "<tableFTE_Ratio>" & vbCrLf
            bedat.AppendText(workstr)

            sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B224:BR224]", conn)
            dt = New DataTable
            sqlCmd.Fill(dt)
            Dim natDat5() As Double = DT1Dbl(dt)
            For j = 0 To natDat5.Length - 2
                bedat.AppendText(natDat5(j) & vbTab)
            Next
            bedat.AppendText(natDat5(natDat5.Length - 1) & vbTab)
            bedat.AppendText(vbCrLf)
            dt.Dispose()
            dt = New DataTable

            workstr = "</tableFTE_Ratio>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "<tablePersonalIncome>" & vbCrLf
            bedat.AppendText(workstr)

            ' A one-cell range returns one row with one column. DT1Dbl's else branch then yields
            ' an array of length one, and element 0 is written followed directly by CRLF with no
            ' tab. Rows 225 to 228 all follow this pattern.
            sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B225:B225]", conn)
            dt = New DataTable
            sqlCmd.Fill(dt)
            Dim natDat6() As Double = DT1Dbl(dt)
            bedat.AppendText(natDat6(0) & vbCrLf)
            dt.Dispose()
            dt = New DataTable

            workstr = "</tablePersonalIncome>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "<tableDisposableIncome>" & vbCrLf
            bedat.AppendText(workstr)

            sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B226:B226]", conn)
            dt = New DataTable
            sqlCmd.Fill(dt)
            Dim natDat7() As Double = DT1Dbl(dt)
            bedat.AppendText(natDat7(0) & vbCrLf)
            dt.Dispose()
            dt = New DataTable

            workstr = "</tableDisposableIncome>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "<tableTotFedExp_2005>" & vbCrLf
            bedat.AppendText(workstr)

            sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B227:B227]", conn)
            dt = New DataTable
            sqlCmd.Fill(dt)
            Dim natDat8() As Double = DT1Dbl(dt)
            bedat.AppendText(natDat8(0) & vbCrLf)
            dt.Dispose()
            dt = New DataTable

            workstr = "</tableTotFedExp_2005>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "<tableTotSLExp_2008>" & vbCrLf
            bedat.AppendText(workstr)

            sqlCmd = New OleDbDataAdapter("SELECT  * FROM [USA$B228:B228]", conn)
            dt = New DataTable
            sqlCmd.Fill(dt)
            Dim natDat9() As Double = DT1Dbl(dt)
            bedat.AppendText(natDat9(0) & vbCrLf)
            dt.Dispose()
            dt = New DataTable

            workstr = "</tableTotSLExp_2008>" & vbCrLf
            bedat.AppendText(workstr)

            ' Reaching this line means every national read succeeded. Any earlier failure jumps to
            ' the Catch, and no state data is written.
            workstr = "</national>" & vbCrLf
            bedat.AppendText(workstr)

            'Now add individual states

            workstr = "<statedata>" & vbCrLf
            bedat.AppendText(workstr)

            ' Writes one state block per entry of StateCodes, in array order. Each code must also
            ' be a worksheet name in the workbook, because it forms the sheet part of every range
            ' below.
            For Each stateCode As String In StateCodes

                ' The state's code becomes its <value> line, mirroring the year's <value> line.
                ' These opening lines are written before any read for the state, so a failed read
                ' leaves them without a matching </state>.
                workstr = "<state>" & vbCrLf & vbTab & "<value " & stateCode & ">" & vbCrLf
                bedat.AppendText(workstr)

                'Read State Employee Compensation by Industry
                sqlCmd = New OleDbDataAdapter("SELECT  * FROM [" & stateCode & "$C2:C66]", conn)
                ' Every data column of a state sheet is read as four blocks. They are rows 2 to 66
                ' (65 values), rows 67 to 70 (4), the single row 72, and rows 75 to 76 (2); rows
                ' 71, 73, 74 and 77 are not read. The multi-row blocks use DT1Dbl's row branch and
                ' the single row uses its column branch, and both give zero-based arrays.
                dt = New DataTable
                sqlCmd.Fill(dt)
                Dim dat1() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                ' For the rest of this state the same adapter is reused by replacing its command
                ' text. A new DataTable is still created before each Fill, for the same reason as
                ' in the national loops.
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$C67:C70]"
                sqlCmd.Fill(dt)
                Dim dat2() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$C72:C72]"
                sqlCmd.Fill(dt)
                Dim dat4() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$C75:C76]"
                sqlCmd.Fill(dt)
                Dim dat6() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read State Total Earnings by Industry
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$D2:D66]"
                sqlCmd.Fill(dt)
                Dim dat7() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$D67:D70]"
                sqlCmd.Fill(dt)
                Dim dat8() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$D72:D72]"
                sqlCmd.Fill(dt)
                Dim dat10() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$D75:D76]"
                sqlCmd.Fill(dt)
                Dim dat12() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read State Gross State Product Earnings by Industry - Value Added
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$E2:E66]"
                sqlCmd.Fill(dt)
                Dim dat13() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$E67:E70]"
                sqlCmd.Fill(dt)
                Dim dat14() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$E72:E72]"
                sqlCmd.Fill(dt)
                Dim dat16() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$E75:E76]"
                sqlCmd.Fill(dt)
                Dim dat18() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read State Employment-Base
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$F2:F66]"
                sqlCmd.Fill(dt)
                Dim dat19() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$F67:F70]"
                sqlCmd.Fill(dt)
                Dim dat20() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$F72:F72]"
                sqlCmd.Fill(dt)
                Dim dat22() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$F75:F76]"
                sqlCmd.Fill(dt)
                Dim dat24() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read State Employment - Proprietors
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$G2:G66]"
                sqlCmd.Fill(dt)
                Dim dat25() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$G67:G70]"
                sqlCmd.Fill(dt)
                Dim dat26() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$G72:G72]"
                sqlCmd.Fill(dt)
                Dim dat28() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$G75:G76]"
                sqlCmd.Fill(dt)
                Dim dat30() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read State Less SLE

                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$M2:M66]"
                sqlCmd.Fill(dt)
                Dim dat31() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$M67:M70]"
                sqlCmd.Fill(dt)
                Dim dat32() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$M72:M72]"
                sqlCmd.Fill(dt)
                Dim dat34() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$M75:M76]"
                sqlCmd.Fill(dt)
                Dim dat36() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read Less Gov Imputed Rental
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$L2:L66]"
                sqlCmd.Fill(dt)
                Dim dat37() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$L67:L70]"
                sqlCmd.Fill(dt)
                Dim dat38() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$L72:L72]"
                sqlCmd.Fill(dt)
                Dim dat40() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$L75:L76]"
                sqlCmd.Fill(dt)
                Dim dat42() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read Less Employment Total Gov
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$K2:K66]"
                sqlCmd.Fill(dt)
                Dim dat43() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$K67:K70]"
                sqlCmd.Fill(dt)
                Dim dat44() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$K72:K72]"
                sqlCmd.Fill(dt)
                Dim dat46() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$K75:K76]"
                sqlCmd.Fill(dt)
                Dim dat48() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read Less GDP Total Gov
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$J2:J66]"
                sqlCmd.Fill(dt)
                Dim dat49() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$J67:J70]"
                sqlCmd.Fill(dt)
                Dim dat50() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$J72:J72]"
                sqlCmd.Fill(dt)
                Dim dat52() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$J75:J76]"
                sqlCmd.Fill(dt)
                Dim dat54() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read Less Earning by Place of Work Total Gov
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$I2:I66]"
                sqlCmd.Fill(dt)
                Dim dat55() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$I67:I70]"
                sqlCmd.Fill(dt)
                Dim dat56() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$I72:I72]"
                sqlCmd.Fill(dt)
                Dim dat58() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$I75:I76]"
                sqlCmd.Fill(dt)
                Dim dat60() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read State National Data reladed to state Total
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$B78:B78]"
                ' B78 to B81 are single cells, one query each. They are written under the tags
                ' below in the order 78, 80, 81, 79, not in sheet order.
                sqlCmd.Fill(dt)
                Dim dat61() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$B79:B79]"
                sqlCmd.Fill(dt)
                Dim dat62() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$B80:B80]"
                sqlCmd.Fill(dt)
                Dim dat63() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$B81:B81]"
                sqlCmd.Fill(dt)
                Dim dat64() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Read state Personal Consumptions
                sqlCmd.SelectCommand.CommandText = "SELECT  * FROM [" & stateCode & "$B82:BT82]"
                ' Row 82 across B:BT returns 71 values through DT1Dbl's one-row branch.
                sqlCmd.Fill(dt)
                Dim dat65() As Double = DT1Dbl(dt)
                dt.Dispose()
                dt = New DataTable

                'Print state NIPA State Personal Income Total
                workstr = "<statePersonalIncome>" & vbCrLf
                bedat.AppendText(workstr)
                workstr = vbTab & dat61(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</statePersonalIncome>" & vbCrLf
                bedat.AppendText(workstr)

                'Print State NIPA Total Federal Expenditures, 2005
                workstr = "<stateTotFedExp>" & vbCrLf
                bedat.AppendText(workstr)
                workstr = vbTab & dat63(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</stateTotFedExp>" & vbCrLf
                bedat.AppendText(workstr)

                'Print State NIPA Total State & Local Expenditures, 2008
                workstr = "<stateTotSLEExp>" & vbCrLf
                bedat.AppendText(workstr)
                workstr = vbTab & dat64(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</stateTotSLEExp>" & vbCrLf
                bedat.AppendText(workstr)

                'Print State NIPA Disposable Personal Income
                workstr = "<stateDisposableIncome>" & vbCrLf
                bedat.AppendText(workstr)
                workstr = vbTab & dat62(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</stateDisposableIncome>" & vbCrLf
                bedat.AppendText(workstr)

                'Print State NIPA Personal Consumption
                workstr = "<statePCE>" & vbCrLf
                bedat.AppendText(workstr)
                ' Unlike the national rows, these state PCE values go one per line, each preceded
                ' by a tab.
                For i = 0 To dat65.Length - 1
                    workstr = vbTab & dat65(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</statePCE>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Employment--Base data
                workstr = "<stateEmploymentBase>" & vbCrLf
                bedat.AppendText(workstr)
                ' Each paired table writes two tab-separated values per line. The first array sets
                ' the loop length and the second is indexed with the same i. By sheet column the
                ' pairs are G with M here, then C with I, F with L, E with K and D with J. Because
                ' both members of a pair read the same rows, their arrays have equal length.
                For i = 0 To dat25.Length - 1
                    workstr = vbTab & dat25(i) & vbTab & dat31(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateEmploymentBase>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Employment--Imputed Government Services
                workstr = "<stateEmploymentImputedGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat26.Length - 1
                    workstr = vbTab & dat26(i) & vbTab & dat32(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateEmploymentImputedGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Employment--Total
                workstr = "<stateEmploymentTotalGov>" & vbCrLf
                bedat.AppendText(workstr)
                ' The total rows are single cells, so only element 0 of each array is written and
                ' no loop is needed.
                workstr = vbTab & dat28(0) & vbTab & dat34(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</stateEmploymentTotalGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Employment--Federal, State, + Local Government
                workstr = "<stateEmploymentFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat30.Length - 1
                    workstr = vbTab & dat30(i) & vbTab & dat36(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateEmploymentFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Earnings by State Place of Work -- Base
                workstr = "<stateECBase>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat1.Length - 1
                    workstr = vbTab & dat1(i) & vbTab & dat55(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateECBase>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Earnings by State Place of Work -- Imputed Gov
                workstr = "<stateECImputedGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat2.Length - 1
                    workstr = vbTab & dat2(i) & vbTab & dat56(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateECImputedGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Earnings by State Place of Work -- Total Gov
                workstr = "<stateECTotalGov>" & vbCrLf
                bedat.AppendText(workstr)
                workstr = vbTab & dat4(0) & vbTab & dat58(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</stateECTotalGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Earnings by State Place of Work -- Federal, state & local Gov
                workstr = "<stateECFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat6.Length - 1
                    workstr = vbTab & dat6(i) & vbTab & dat60(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateECFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Total Earnings by State Place of Work -- Base
                workstr = "<stateTBase>" & vbCrLf
                bedat.AppendText(workstr)
                ' Column F blocks are paired with column L blocks, so line k of stateTBase holds
                ' cell F(k+1) and cell L(k+1).
                For i = 0 To dat19.Length - 1
                    workstr = vbTab & dat19(i) & vbTab & dat37(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateTBase>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Total Earnings by State Place of Work -- Imputed Gov
                workstr = "<stateTImputedGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat20.Length - 1
                    workstr = vbTab & dat20(i) & vbTab & dat38(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateTImputedGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Total Earnings by State Place of Work -- Total Gov
                workstr = "<stateTTotalGov>" & vbCrLf
                bedat.AppendText(workstr)
                workstr = vbTab & dat22(0) & vbTab & dat40(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</stateTTotalGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Total Earnings by State Place of Work -- Federal, state & local Gov
                workstr = "<stateTFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat24.Length - 1
                    workstr = vbTab & dat24(i) & vbTab & dat42(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateTFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Gross State Earnings by State Place of Work -- Base
                workstr = "<stateGOSBase>" & vbCrLf
                bedat.AppendText(workstr)
                ' Column E blocks are paired with column K blocks, each pair read over the same
                ' rows.
                For i = 0 To dat13.Length - 1
                    workstr = vbTab & dat13(i) & vbTab & dat43(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateGOSBase>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Gross State Earnings by State Place of Work -- Imputed Gov
                workstr = "<stateGOSImputedGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat14.Length - 1
                    workstr = vbTab & dat14(i) & vbTab & dat44(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateGOSImputedGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Gross State Earnings by State Place of Work -- Total Gov
                workstr = "<stateGOSTotalGov>" & vbCrLf
                bedat.AppendText(workstr)
                workstr = vbTab & dat16(0) & vbTab & dat46(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</stateGOSTotalGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Gross State Earnings by State Place of Work -- Federal, state & local Gov
                workstr = "<stateGOSFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat18.Length - 1
                    workstr = vbTab & dat18(i) & vbTab & dat48(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateGOSFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Gross Domestic Product by Nation -- Employment Base
                workstr = "<stateGDPBase>" & vbCrLf
                bedat.AppendText(workstr)
                ' Column D blocks are paired with column J blocks, completing the five column
                ' pairs.
                For i = 0 To dat7.Length - 1
                    workstr = vbTab & dat7(i) & vbTab & dat49(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateGDPBase>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Gross Domestic Product by Nation -- Employment Imputed Gov
                workstr = "<stateGDPImputedGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat8.Length - 1
                    workstr = vbTab & dat8(i) & vbTab & dat50(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateGDPImputedGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Gross Domestic Product by Nation -- Employment Total Gov
                workstr = "<stateGDPTotalGov>" & vbCrLf
                bedat.AppendText(workstr)
                workstr = vbTab & dat10(0) & vbTab & dat52(0) & vbCrLf
                bedat.AppendText(workstr)
                workstr = "</stateGDPTotalGov>" & vbCrLf
                bedat.AppendText(workstr)

                'Print Gross Domestic Product by Nation -- Employment State Total Gov
                workstr = "<stateGDPFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)
                For i = 0 To dat12.Length - 1
                    workstr = vbTab & dat12(i) & vbTab & dat54(i) & vbCrLf
                    bedat.AppendText(workstr)
                Next
                workstr = "</stateGDPFedStateGov>" & vbCrLf
                bedat.AppendText(workstr)

                ' The datN arrays are declared inside the loop body, so the next state starts with
                ' freshly read arrays.
                workstr = "</state>" & vbCrLf
                bedat.AppendText(workstr)

            Next

            workstr = "</statedata>" & vbCrLf
            bedat.AppendText(workstr)

            workstr = "</year>" & vbCrLf
            bedat.AppendText(workstr)

        Catch ex As Exception
            ' A failure shows two message boxes, the short message and then the full exception
            ' text, and the exception is not rethrown. The method returns normally, and lines
            ' already appended stay in bedat without their closing tags.
            MsgBox(ex.Message)
            MsgBox(ex.ToString)
        Finally
            ' conn is Nothing only when the OleDbConnection constructor itself failed. Close is
            ' also valid on a connection whose Open failed.
            If conn IsNot Nothing Then conn.Close()
            If sqlCmd IsNot Nothing Then sqlCmd.Dispose()
            ' dt is never Nothing here. It is created at its declaration and replaced with a new
            ' table after every disposal.
            dt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Flattens a DataTable filled from a one-row or one-column range into a Double array. More
    ''' than one row means a vertical range, so column 0 of each row is read; otherwise row 0 is
    ''' read across all its columns, which also covers a single cell. For example, C75:C76 gives two
    ''' rows and returns {C75, C76}, while B225:B225 returns a one-element array. Empty cells arrive
    ''' as DBNull and stay 0. A table with no rows falls to the else branch and throws at Rows(0).
    ''' </summary>
    Public Function DT1Dbl(ByRef dt As DataTable) As Double()
        Dim datArr() As Double
        Dim idx As Integer
        If (dt.Rows.Count > 1) Then
            ReDim datArr(dt.Rows.Count - 1)
            For idx = 0 To dt.Rows.Count - 1
                If Not (Convert.IsDBNull(dt.Rows(idx)(0))) Then
                    ' The cell object is implicitly converted to String and parsed under the
                    ' current culture. A non-numeric text cell throws FormatException, which
                    ' LoadDefaults reports in its Catch.
                    datArr(idx) = Double.Parse(dt.Rows(idx)(0))
                End If
            Next
        Else
            ReDim datArr(dt.Columns.Count - 1)
            For idx = 0 To dt.Columns.Count - 1
                If Not (Convert.IsDBNull(dt.Rows(0)(idx))) Then
                    datArr(idx) = Double.Parse(dt.Rows(0)(idx))
                End If
            Next
        End If

        Return datArr

    End Function

    ''' <summary>
    ''' Converts each string to a Double at the same position. An entry that fails TryParse stays 0,
    ''' because TryParse writes 0 to its output on failure. For {"1.5", "x", ""} under a culture
    ''' using "." as the decimal separator, the result is {1.5, 0, 0}.
    ''' </summary>
    Public Function strArr2Dbl(ByVal arr As String()) As Double()
        Dim idx As Integer
        ' GetUpperBound returns the last index, so the new array has the same length as arr. For
        ' an empty arr the bound is -1, and an empty array comes back.
        Dim daryA(arr.GetUpperBound(0)) As Double

        For idx = 0 To arr.GetUpperBound(0)
            Double.TryParse(arr(idx), daryA(idx))
        Next

        Return daryA

    End Function


    ''' <summary>
    ''' Sets the iteration order of LoadDefaults' state loop. Each code serves both as a worksheet
    ''' name and as the state's &lt;value&gt; line. There are 51 codes including DC, the same keys
    ''' setStatesNames adds to StatesList.
    ''' </summary>
    Public StateCodes() As String = {"AL", "AK", "AZ", "AR", "CA", "CO", "CT", "DC", "DE", _
       "FL", "GA", "HI", "ID", "IL", "IN", "IA", "KS", "KY", "LA", _
       "ME", "MD", "MA", "MI", "MN", "MS", "MO", "MT", "NE", "NV", _
       "NH", "NJ", "NY", "NC", "ND", "NM", "OH", "OK", "OR", "PA", _
       "RI", "SC", "SD", "TN", "TX", "UT", "VT", "VA", "WA", "WV", _
       "WI", "WY"}

    Public Years() As String = {"1998", "1999", "2000", "2001", "2002", "2003", "2004", "2005", "2006", "2007"}

    ''' <summary>
    ''' Maps a two-letter state code to the full name. It is empty until setStatesNames has run.
    ''' </summary>
    Public StatesList As New Dictionary(Of String, String)

    ''' <summary>
    ''' Clearing first lets every call rebuild the same 51 entries. Without it, a second call would
    ''' throw ArgumentException at the first duplicate key, "AL".
    ''' </summary>
    Public Sub setStatesNames()

        StatesList.Clear()
        StatesList.Add("AL", "Alabama")
        StatesList.Add("AK", "Alaska")
        StatesList.Add("AZ", "Arizona")
        StatesList.Add("AR", "Arkansas")
        StatesList.Add("CA", "California")
        StatesList.Add("CO", "Colorado")
        StatesList.Add("CT", "Connecticut")
        StatesList.Add("DC", "District of Columbia")
        StatesList.Add("DE", "Delaware")
        StatesList.Add("FL", "Florida")
        StatesList.Add("GA", "Georgia")
        StatesList.Add("HI", "Hawaii")
        StatesList.Add("ID", "Idaho")
        StatesList.Add("IL", "Illinois")
        StatesList.Add("IN", "Indiana")
        StatesList.Add("IA", "Iowa")
        StatesList.Add("KS", "Kansas")
        StatesList.Add("KY", "Kentucky")
        StatesList.Add("LA", "Louisiana")
        StatesList.Add("ME", "Maine")
        StatesList.Add("MD", "Maryland")
        StatesList.Add("MA", "Massachusetts")
        StatesList.Add("MI", "Michigan")
        StatesList.Add("MN", "Minnesota")
        StatesList.Add("MS", "Mississippi")
        StatesList.Add("MO", "Missouri")
        StatesList.Add("MT", "Montana")
        StatesList.Add("NE", "Nebraska")
        StatesList.Add("NV", "Nevada")
        StatesList.Add("NH", "New Hampshire")
        StatesList.Add("NJ", "New Jersey")
        StatesList.Add("NM", "New Mexico")
        StatesList.Add("NY", "New York")
        StatesList.Add("NC", "North Carolina")
        StatesList.Add("ND", "North Dakota")
        StatesList.Add("OH", "Ohio")
        StatesList.Add("OK", "Oklahoma")
        StatesList.Add("OR", "Oregon")
        StatesList.Add("PA", "Pennsylvania")
        StatesList.Add("RI", "Rhode Island")
        StatesList.Add("SC", "South Carolina")
        StatesList.Add("SD", "South Dakota")
        StatesList.Add("TN", "Tennessee")
        StatesList.Add("TX", "Texas")
        StatesList.Add("UT", "Utah")
        StatesList.Add("VT", "Vermont")
        StatesList.Add("VA", "Virginia")
        StatesList.Add("WA", "Washington")
        StatesList.Add("WI", "Wisconsin")
        StatesList.Add("WY", "Wyoming")
        StatesList.Add("WV", "West Virginia")

    End Sub

End Module
