' Reads per-state regional figures from an Excel workbook into StateData objects, turns OleDb
' DataTables into vectors and matrices, and writes matrices or vectors to CSV text under a
' debugfiles folder. LoadDefaults drives the loading: for every state code it opens the workbook
' named for the data year and runs a series of range queries against the sheet named for that
' state. Each query result goes through DT1Dbl before it is stored on the state object, and
' StateSetup is then called. MatrixStore pairs a matrix with a name and a flag.
Imports Matrix_Lib
Module LoadRegionalData
    ''' <summary>
    ''' Builds the whole CSV text in memory, then writes it in one go. Each row starts with a CrLf
    ''' and each value is preceded by a comma, so the file opens with an empty line and every row
    ''' has an empty first column; for example, [[1,2],[3,4]] becomes CrLf ",1,2" CrLf ",3,4".
    ''' </summary>
    Public Sub OutputVar2XLS(ByRef arr As Matrix, Optional ByRef filepath As String = "VarValue.csv")
        Dim strTemp As String = ""
        Dim i, j As Integer
        Dim sw As IO.StreamWriter
        For i = 0 To arr.NoRows - 1
            strTemp &= vbCrLf
            For j = 0 To arr.NoCols - 1
                strTemp &= "," & arr(i, j)
            Next
        Next
        ' The path is relative to the working directory, and the debugfiles folder must already
        ' exist or StreamWriter throws; an existing file of the same name is overwritten.
        sw = New IO.StreamWriter("debugfiles\" & filepath)
        sw.Write(strTemp)
        sw.Close()
        sw.Dispose()
    End Sub
    ''' <summary>
    ''' Copies the vector into a 1 x n array so it is written as a single row through the matrix
    ''' overload; a 3-element vector gives one line ",a,b,c".
    ''' </summary>
    Public Sub OutputVar2XLS(ByRef arr As Matrix_Lib.Vector, Optional ByRef filepath As String = "VarValue.csv")
        Dim arrtemp = New Double(0, arr.Count - 1) {}
        Dim i As Integer
        For i = 0 To arr.Count - 1
            arrtemp(0, i) = arr(i)
        Next
        Dim mattemp As Matrix = New Matrix(arrtemp)
        OutputVar2XLS(mattemp, filepath)
    End Sub
    Public Sub LoadDefaults(ByRef bedat As BEAData)
        Dim objConnection As System.Data.OleDb.OleDbConnection = Nothing
        Dim objDataAdapter As System.Data.OleDb.OleDbDataAdapter = Nothing
        Dim objDT As System.Data.DataTable = New System.Data.DataTable()
        ' The year selects the workbook, for example RegionalData2007.xls in the current directory
        ' when datayear is "2007".
        Dim yr As String = bedat.worksum.datayear
        Dim ser As Matrix_Lib.Vector
        Dim stemp As StateData
        ' Each state code doubles as the worksheet name, so every code in StateCodes needs a sheet
        ' of the same name in the workbook.
        For Each st As String In bedat.StateIDs.StateCodes
            stemp = bedat.RegStateData.GetState(st)
            Try
                ' The connection is opened afresh inside the Try for each state, so a failure for
                ' one state shows a message and the loop moves on to the next state.
                Dim excelConnectionString As String = CurDir() & "\RegionalData" & yr & ".xls"
                ' Open a connection to the Excel file
                objConnection = New System.Data.OleDb.OleDbConnection(String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source='" & excelConnectionString & "';Extended Properties=""Excel 8.0;HDR=NO"""))
                objConnection.Open()

                ' Read the state's columns one range at a time
                objDataAdapter = New System.Data.OleDb.OleDbDataAdapter("SELECT  * FROM [" & st & "$C3:C65]", objConnection)
                objDT = New System.Data.DataTable()
                ' Fill the DataTable with the data
                objDataAdapter.Fill(objDT)
                ' A 63-row single-column table takes DT1Dbl's row branch and yields a 63-element
                ' vector.
                stemp.EC_base = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                ' The same adapter and open connection are reused; only the query text changes
                ' between reads, and each read gets a new DataTable so old rows do not pile up.
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$C70:C73]"
                objDataAdapter.Fill(objDT)
                stemp.EC_ImpGov = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$C67:C67]"
                objDataAdapter.Fill(objDT)
                ' A one-cell range gives a one-row table, so DT1Dbl takes its column branch and
                ' returns a one-element vector; ser(0) is that single value.
                ser = DT1Dbl(objDT)
                stemp.EC_TotGovSUM = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                ' Column D follows the same three-range pattern as column C, filling the GDP
                ' fields.
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$D3:D65]"
                objDataAdapter.Fill(objDT)
                stemp.GDP_base = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$D70:D73]"
                objDataAdapter.Fill(objDT)
                stemp.GDP_ImpGov = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$D67:D67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.GDP_TotGovSUM = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$E3:E65]"
                objDataAdapter.Fill(objDT)
                stemp.GOS_base = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$E70:E73]"
                objDataAdapter.Fill(objDT)
                stemp.GOS_ImpGov = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$E67:E67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.GOS_TotGovSUM = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$F3:F65]"
                objDataAdapter.Fill(objDT)
                stemp.T_base = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$F70:F73]"
                objDataAdapter.Fill(objDT)
                stemp.T_ImpGov = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$F67:F67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.T_TotGovSUM = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$G3:G65]"
                objDataAdapter.Fill(objDT)
                stemp.Employment_base = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$G70:G73]"
                objDataAdapter.Fill(objDT)
                stemp.Employment_ImpGov = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$G67:G67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.Employment_TotGovSUM = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$M3:M65]"
                objDataAdapter.Fill(objDT)
                stemp.Employment_base_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$M70:M73]"
                objDataAdapter.Fill(objDT)
                stemp.Employment_ImpGov_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$M67:M67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.Employment_TotGovSUM_flag = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$L3:L65]"
                objDataAdapter.Fill(objDT)
                stemp.T_base_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$L70:L73]"
                objDataAdapter.Fill(objDT)
                stemp.T_ImpGov_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$L67:L67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.T_TotGovSUM_flag = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$K3:K65]"
                objDataAdapter.Fill(objDT)
                stemp.GOS_base_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$K70:K73]"
                objDataAdapter.Fill(objDT)
                stemp.GOS_ImpGov_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$K67:K67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.GOS_TotGovSUM_flag = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$J3:J65]"
                objDataAdapter.Fill(objDT)
                stemp.GDP_base_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$J70:J73]"
                objDataAdapter.Fill(objDT)
                stemp.GDP_ImpGov_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$J67:J67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.GDP_TotGovSUM_flag = ser(0)
                objDT.Dispose()
                '
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$I3:I65]"
                objDataAdapter.Fill(objDT)
                stemp.EC_base_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$I70:I73]"
                objDataAdapter.Fill(objDT)
                stemp.EC_ImpGov_flag = DT1Dbl(objDT)
                objDT.Dispose()
                objDT = New System.Data.DataTable()
                objDataAdapter.SelectCommand.CommandText = "SELECT  * FROM [" & st & "$I67:I67]"
                objDataAdapter.Fill(objDT)
                ser = DT1Dbl(objDT)
                stemp.EC_TotGovSUM_flag = ser(0)
                objDT.Dispose()

                ' A fresh table is created so the Finally block has an undisposed object to
                ' dispose. StateSetup runs only when every query above has succeeded, and it gets
                ' the FTE_Ratio table.
                objDT = New System.Data.DataTable()
                stemp.StateSetup(bedat.NTables.FTE_Ratio)
            Catch ex As Exception
                ' On an error the state keeps whichever fields were set before the failing query,
                ' and StateSetup is skipped for it.
                MsgBox(ex.Message)
            Finally
                ' Closes this state's connection and frees the adapter, whether the reads
                ' succeeded or failed.
                If objConnection IsNot Nothing Then objConnection.Close()
                If objDataAdapter IsNot Nothing Then objDataAdapter.Dispose()
                objDT.Dispose()
            End Try

        Next
    End Sub
    ''' <summary>
    ''' Turns a table into a vector by reading down the first column when there is more than one
    ''' row, or across the first row otherwise. A 4-row table gives 4 values; a 1 x 1 table gives 1
    ''' value. DBNull cells stay 0, the default of a new Double array. A table with no rows fails at
    ''' Rows(0), and text that is not a number makes Double.Parse throw.
    ''' </summary>
    Public Function DT1Dbl(ByRef dt As Data.DataTable) As Matrix_Lib.Vector
        Dim arr() As Double
        Dim ii As Integer
        If dt.Rows.Count > 1 Then
            ReDim arr(dt.Rows.Count - 1)
            For ii = 0 To dt.Rows.Count - 1
                If Not Convert.IsDBNull(dt.Rows(ii)(0)) Then
                    arr(ii) = Double.Parse(dt.Rows(ii)(0))
                End If
            Next
        Else
            ReDim arr(dt.Columns.Count - 1)
            For ii = 0 To dt.Columns.Count - 1
                If Not Convert.IsDBNull(dt.Rows(0)(ii)) Then
                    arr(ii) = Double.Parse(dt.Rows(0)(ii))
                End If
            Next
        End If
        Return New Vector(arr)
    End Function
    ''' <summary>
    ''' Makes a matrix of the same shape as the table, cell by cell. DBNull cells keep the value
    ''' already in the new matrix, and any cell that is not a number makes Double.Parse throw.
    ''' </summary>
    Public Function DT2Matrix(ByRef dt As Data.DataTable) As Matrix
        Dim arr = New Matrix(dt.Rows.Count, dt.Columns.Count)
        Dim i, j As Integer
        Dim dr As Data.DataRow
        For i = 0 To arr.NoRows - 1
            dr = dt.Rows(i)
            For j = 0 To arr.NoCols - 1
                If Not Convert.IsDBNull(dr(j)) Then
                    arr(i, j) = Double.Parse(dr(j))
                End If
            Next
        Next
        Return arr
    End Function
    ''' <summary>
    ''' Parses each string with Double.TryParse using the current culture. A string that fails to
    ''' parse leaves 0 in its slot, so {"1.5", "x", ""} becomes {1.5, 0, 0}. The output has the same
    ''' length as the input.
    ''' </summary>
    Public Function strArr2Dbl(ByVal arr() As String) As Double()
        Dim out() As Double
        Dim ii As Integer
        ReDim out(arr.GetUpperBound(0))
        For ii = 0 To arr.GetUpperBound(0)
            Double.TryParse(arr(ii), out(ii))
        Next
        Return out
    End Function
End Module

''' <summary>
''' Holds a matrix together with a name and a Boolean flag; the constructor always sets the flag to
''' True.
''' </summary>
Public Class MatrixStore
    Public myMatrix As Matrix_Lib.Matrix
    Public myName As String
    Public myFlag As Boolean
    Public Sub New(ByRef s As String, ByRef m As Matrix_Lib.Matrix)
        myName = s
        myMatrix = m
        myFlag = True
    End Sub
End Class
