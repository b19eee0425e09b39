' Loads one year of input-output tables from a tab-separated text file named after the year into
' the BEAData and SummaryDat objects given to the constructor, then negates imports, converts
' employment to FTE, shifts a Make column and marks the data as loaded. getYears lists the years
' that have such files, and LoadData (year from a form) and LoadData2 (year as a string) parse the
' same labelled block format. Option Compare Text makes the = and Select Case label matches
' case-insensitive, so "use" selects the "Use" branch. The class also checks table sizes against
' each other, unpacks a GZip file, and shifts characters by a fixed amount and back.
Option Compare Text

Public Class DataHandler_OLD
    Private BeaDat As BEAData ' This object does all the data heavy lifting. Build make and use tables
    Private worksum As SummaryDat ' this object has simplified summary data. Such as Sum of IO for an Industry
    ''' <summary>
    ''' Both paths are built from the working directory when the instance is created, so a later
    ''' change of CurDir does not update them.
    ''' </summary>
    Dim XLSPath As String = CurDir() + "\Data.xls" 'Create the XLS Path
    Dim ZippedPath As String = CurDir() + "\Data.io" 'Create the ZippedPath

    ''' <summary>
    ''' Returns the years that have a data file in the working directory, in the order the file
    ''' system lists them.
    ''' </summary>
    Public Function getYears() As Integer()
        Dim FileExt As String = ".txt"
        Dim Files = My.Computer.FileSystem.GetFiles(CurDir(), FileIO.SearchOption.SearchTopLevelOnly, "*")
        Dim Years As New List(Of Integer)
        Dim ix As Integer
        For Each File In Files
            ' For "<CurDir>\2012.txt" the prefix and ".txt" are removed, leaving "2012", which
            ' parses to 2012. String.Replace is case-sensitive, so "2012.TXT" does not parse, and
            ' any name that is not a plain integer is skipped.
            If Integer.TryParse(File.Replace(CurDir() + "\", "").Replace(FileExt, ""), ix) Then
                Years.Add(ix)
            End If
        Next
        Return Years.ToArray
    End Function
    ''' <summary>
    ''' Returns True after the whole load and adjustment sequence, or the default False if the
    ''' chosen year is 0, with nothing read.
    ''' </summary>
    Public Function LoadData() As Boolean
        Dim r, c, iYear As Integer
        Dim dat As New List(Of String)
        Dim line As String
        Dim varName As String = ""
        iYear = CInt(frmGetYear.GetYear())
        frmGetYear.Dispose()
        If iYear = 0 Then Exit Function

        Dim data() As Double

        ' The year picks the file, e.g. 2012 opens "2012.txt" in the working directory.
        Dim txtReader = New IO.StreamReader(CurDir() + "\" + CStr(iYear) + ".txt")

        ' Loop over each line in file
        While Not txtReader.EndOfStream
            ' After trimming, a tab is appended to any line without one, so IndexOf(vbTab) below
            ' always finds one; a bare "EndOfFile" line becomes "EndOfFile" plus a tab.
            line = txtReader.ReadLine().TrimEnd(vbTab, " ")
            If Not line.Contains(vbTab) Then
                line = line & vbTab
            End If
            ' Lines starting with a tab continue the current block; the leading tab is dropped and
            ' the rest is kept as one row.
            If line.StartsWith(vbTab) Then ' this line has data
                dat.Add(line.Substring(1))
            Else ' we have found a new label
                ' A block is stored only when the next label line appears, so this branch works on
                ' the previous label. A block at the end of the file with no label after it is
                ' never stored, which is why the file ends with an EndOfFile label.
                Select Case varName
                    Case "hdrVA"
                        ' Header blocks use only their first row, split into one string per
                        ' tab-separated field.
                        BeaDat.hdrVA = dat(0).ToString.Split(vbTab)
                    Case "hdrComm"
                        BeaDat.hdrComm = dat(0).ToString.Split(vbTab)
                    Case "hdrInd"
                        BeaDat.NTables.setIndHeaders(dat(0).ToString.Split(vbTab))
                        BeaDat.hdrComm = BeaDat.NTables.hdrInd.Clone ' because we use the hdrComm in other places
                        ' ReDim Preserve takes an upper bound, so Length + 1 adds two slots: 71
                        ' industry headers become 73 entries, with the two labels below in the
                        ' last two.
                        ReDim Preserve BeaDat.hdrComm(BeaDat.hdrComm.Length + 1) ' add 2 spaces
                        BeaDat.hdrComm(BeaDat.hdrComm.Length - 2) = "Non-comparable imports" ' this is not used, just there to match NIPA
                        BeaDat.hdrComm(BeaDat.hdrComm.Length - 1) = "Scrap, used and secondhand goods" ' this is not used, just there to match NIPA
                    Case "hdrFinDem"
                        BeaDat.hdrFinDem = dat(0).ToString.Split(vbTab)
                    Case ""
                        ' first line of file
                    Case Else ' we have gathered data from the file that needs to be loaded into a peice of matrix
                        Dim M As Matrix_Lib.Matrix
                        Select Case varName
                            Case "Use"
                                ' Row count comes from the number of lines collected for the
                                ' block; the width is one more than the industry count.
                                M = New Matrix_Lib.Matrix(dat.Count, BeaDat.N_INDUSTRIES + 1)
                                BeaDat.Use = M
                            Case "Make"
                                M = New Matrix_Lib.Matrix(dat.Count, BeaDat.N_COMMODITIES + 1)
                                BeaDat.NTables.SetMake(M)
                            Case "Imp"
                                ' Imports are always one row, so only the block's first line is
                                ' copied in.
                                M = New Matrix_Lib.Matrix(1, BeaDat.N_COMMODITIES + 1)
                                BeaDat.Import = M
                            Case "FinDem"
                                M = New Matrix_Lib.Matrix(dat.Count, BeaDat.hdrFinDem.Length)
                                BeaDat.FinDem = M
                            Case "VA"
                                M = New Matrix_Lib.Matrix(dat.Count, BeaDat.N_INDUSTRIES + 1)
                                BeaDat.NTables.VA = M
                            Case "Employment"
                                ' Employment and FTE_Ratio are read as vectors from the first row;
                                ' the empty 0x0 matrix makes the fill loop below do nothing for
                                ' them.
                                M = New Matrix_Lib.Matrix(0, 0)
                                BeaDat.NTables.Employment_JOBS = New Matrix_Lib.Vector(LoadRegionalData.strArr2Dbl(dat(0).Split(vbTab)))
                            Case "FTE_Ratio"
                                M = New Matrix_Lib.Matrix(0, 0)
                                BeaDat.NTables.FTE_Ratio.jobs2fte_ratio_imputed = New Matrix_Lib.Vector(LoadRegionalData.strArr2Dbl(dat(0).Split(vbTab)))
                            ' Reached when a label line follows EndOfFile; the loop stops and any
                            ' later lines are ignored.
                            Case "EndOfFile"
                                Exit While
                            Case Else
                                M = New Matrix_Lib.Matrix(0, 0)
                                ' An unknown label shows a message and gets a 0x0 matrix, so its
                                ' rows are dropped and parsing goes on.
                                MsgBox("Unknown variable: " + varName)
                        End Select
                        ' Runs after every block that reaches this inner Select, using whatever
                        ' job and ratio vectors have been read so far.
                        BeaDat.NTables.FTE_Ratio.setupFTE(BeaDat.NTables.FTE_Ratio.jobs2fte_ratio_imputed, BeaDat.NTables.Employment_JOBS)

                        data = LoadRegionalData.strArr2Dbl(dat(0).Split(vbTab))
                        ' The column count comes from each line's own number of values, so a line
                        ' shorter than the matrix width leaves the remaining cells as they were.
                        For r = 0 To M.NoRows - 1
                            data = LoadRegionalData.strArr2Dbl(dat(r).Split(vbTab))
                            For c = 0 To data.GetUpperBound(0)
                                M(r, c) = data(c)
                            Next
                        Next
                End Select
                ' Starts the next block: for "Use", a tab, "1", a tab, "2", varName becomes "Use"
                ' and dat starts with the row "1", tab, "2".
                varName = line.Substring(0, line.IndexOf(vbTab))
                dat = New List(Of String)
                dat.Add(line.Substring(line.IndexOf(vbTab) + 1))
            End If
        End While
        txtReader.Close()
        ' The inclusive bound covers all N_COMMODITIES + 1 columns allocated for Imp and flips the
        ' sign of each stored import.
        For c = 0 To BeaDat.N_COMMODITIES
            BeaDat.Import(0, c) = (-1.0) * BeaDat.Import(0, c)
        Next
        ' FTE employment is the ratio vector times job counts, and Employment is then set to that
        ' FTE result.
        BeaDat.NTables.Employment_FTE = BeaDat.NTables.FTE_Ratio.getFTE_RATIO() * BeaDat.NTables.Employment_JOBS
        BeaDat.NTables.Employment = BeaDat.NTables.Employment_FTE
        ' Make's column shift runs before scrap is extracted from Make, and the summary is set up
        ' only after all tables are final.
        PreAdjust()
        BeaDat.ExtractScrapFromMake()
        worksum.InitSetup()
        worksum.datayear = CStr(iYear)
        BeaDat.eDataState = BEAData.DataState.Loaded
        Return True
    End Function


    ''' <summary>
    ''' Same parsing and adjustment as LoadData, but the year comes in as a string; yr = 0 compares
    ''' it as a number and returns False without reading, and the string is used unchanged for the
    ''' file name and datayear.
    ''' </summary>
    Public Function LoadData2(ByVal yr As String) As Boolean
        Dim r, c As Integer
        Dim dat As New List(Of String)
        Dim line As String
        Dim varName As String = ""
        If yr = 0 Then Exit Function

        Dim data() As Double

        Dim txtReader = New IO.StreamReader(CurDir() + "\" + yr + ".txt")

        ' Loop over each line in file
        While Not txtReader.EndOfStream
            line = txtReader.ReadLine().TrimEnd(vbTab, " ")
            If Not line.Contains(vbTab) Then
                line = line & vbTab
            End If
            If line.StartsWith(vbTab) Then ' this line has data
                dat.Add(line.Substring(1))
            Else ' we have found a new label
                Select Case varName
                    Case "hdrVA"
                        BeaDat.hdrVA = dat(0).ToString.Split(vbTab)
                    Case "hdrComm"
                        BeaDat.hdrComm = dat(0).ToString.Split(vbTab)
                    Case "hdrInd"
                        ' Unlike LoadData, the industry headers are assigned to the field directly
                        ' rather than through setIndHeaders.
                        BeaDat.NTables.hdrInd = dat(0).ToString.Split(vbTab)
                        BeaDat.hdrComm = BeaDat.NTables.hdrInd.Clone ' because we use the hdrComm in other places
                        ReDim Preserve BeaDat.hdrComm(BeaDat.hdrComm.Length + 1) ' add 2 spaces
                        BeaDat.hdrComm(BeaDat.hdrComm.Length - 2) = "Non-comparable imports" ' this is not used, just there to match NIPA
                        BeaDat.hdrComm(BeaDat.hdrComm.Length - 1) = "Scrap, used and secondhand goods" ' this is not used, just there to match NIPA
                    Case "hdrFinDem"
                        BeaDat.hdrFinDem = dat(0).ToString.Split(vbTab)
                    Case ""
                        ' first line of file
                    Case Else ' we have gathered data from the file that needs to be loaded into a peice of matrix
                        Dim M As Matrix_Lib.Matrix
                        Select Case varName
                            Case "Use"
                                M = New Matrix_Lib.Matrix(dat.Count, BeaDat.N_INDUSTRIES + 1)
                                BeaDat.Use = M
                            Case "Make"
                                M = New Matrix_Lib.Matrix(dat.Count, BeaDat.N_COMMODITIES + 1)
                                BeaDat.NTables.SetMake(M)
                            Case "Imp"
                                M = New Matrix_Lib.Matrix(1, BeaDat.N_COMMODITIES + 1)
                                BeaDat.Import = M
                            Case "FinDem"
                                M = New Matrix_Lib.Matrix(dat.Count, BeaDat.hdrFinDem.Length)
                                BeaDat.FinDem = M
                            Case "VA"
                                M = New Matrix_Lib.Matrix(dat.Count, BeaDat.N_INDUSTRIES + 1)
                                BeaDat.NTables.VA = M
                            Case "Employment"
                                M = New Matrix_Lib.Matrix(0, 0)
                                BeaDat.NTables.Employment_JOBS = New Matrix_Lib.Vector(LoadRegionalData.strArr2Dbl(dat(0).Split(vbTab)))
                            Case "FTE_Ratio"
                                M = New Matrix_Lib.Matrix(0, 0)
                                BeaDat.NTables.FTE_Ratio.jobs2fte_ratio_imputed = New Matrix_Lib.Vector(LoadRegionalData.strArr2Dbl(dat(0).Split(vbTab)))
                            Case "EndOfFile"
                                Exit While
                            Case Else
                                M = New Matrix_Lib.Matrix(0, 0)
                                MsgBox("Unknown variable: " + varName)
                        End Select
                        BeaDat.NTables.FTE_Ratio.setupFTE(BeaDat.NTables.FTE_Ratio.jobs2fte_ratio_imputed, BeaDat.NTables.Employment_JOBS)

                        data = LoadRegionalData.strArr2Dbl(dat(0).Split(vbTab))
                        For r = 0 To M.NoRows - 1
                            data = LoadRegionalData.strArr2Dbl(dat(r).Split(vbTab))
                            For c = 0 To data.GetUpperBound(0)
                                M(r, c) = data(c)
                            Next
                        Next
                End Select
                varName = line.Substring(0, line.IndexOf(vbTab))
                dat = New List(Of String)
                dat.Add(line.Substring(line.IndexOf(vbTab) + 1))
            End If
        End While
        txtReader.Close()
        For c = 0 To BeaDat.N_COMMODITIES
            BeaDat.Import(0, c) = (-1.0) * BeaDat.Import(0, c)
        Next
        BeaDat.NTables.Employment_FTE = BeaDat.NTables.FTE_Ratio.getFTE_RATIO() * BeaDat.NTables.Employment_JOBS
        BeaDat.NTables.Employment = BeaDat.NTables.Employment_FTE
        PreAdjust()
        BeaDat.ExtractScrapFromMake()
        worksum.InitSetup()
        worksum.datayear = yr
        BeaDat.eDataState = BEAData.DataState.Loaded
        Return True
    End Function

    ''' <summary>
    ''' Moves Make's second-to-last column into the last column and zeroes the source: with 5
    ''' columns, each row's column 3 value overwrites column 4 and column 3 becomes 0.
    ''' </summary>
    Private Sub PreAdjust()
        ' the make data is incompatable with MRIO programs so we must move current last column one right
        Dim r, c As Integer
        c = BeaDat.NTables.Make.NoCols - 2
        For r = 0 To BeaDat.NTables.Make.NoRows - 1
            ' The moved values and then the final last column are written to the console as
            ' comma-separated numbers.
            Console.Write(CStr(BeaDat.NTables.Make(r, c)) + ",")
            BeaDat.NTables.Make(r, c + 1) = BeaDat.NTables.Make(r, c)
            BeaDat.NTables.Make(r, c) = 0.0
        Next
        c += 1
        For r = 0 To BeaDat.NTables.Make.NoRows - 1
            Console.Write(CStr(BeaDat.NTables.Make(r, c)) + ",")
        Next
    End Sub

    Private Function Obj2Str(obj As Object) As String
        ' A Nothing argument throws NullReferenceException here.
        Return obj.ToString()

    End Function

    ''' <summary>
    ''' Returns an empty string when all tables agree in size, otherwise one line per mismatch, each
    ''' starting with a line break.
    ''' </summary>
    Private Function CheckDataSizes() As String
        Dim ErrMsg As String = ""
        Dim NoUseRows As Integer = BeaDat.Use.NoRows
        Dim NoUseCols As Integer = BeaDat.Use.NoCols
        ' Make must have the transposed shape of Use: its columns equal Use rows and its rows
        ' equal Use columns.
        If BeaDat.NTables.Make.NoCols <> NoUseRows Or BeaDat.NTables.Make.NoRows <> NoUseCols Then ErrMsg += vbCrLf + String.Format("Make Dimensions ({0},{1}) do not match Use transposed dimensions({2},{3})", BeaDat.NTables.Make.NoRows, BeaDat.NTables.Make.NoCols,
                                                                                                                                     NoUseRows, NoUseCols)
        If Not BeaDat.NTables.VA.NoCols = NoUseCols Then ErrMsg += vbCrLf + String.Format("Value Added Columns ({0}) do not match Use Columns({1})", BeaDat.NTables.VA.NoCols, NoUseCols)
        ' Value added must have exactly three rows, named in the message as EC, GOS and T.
        If Not BeaDat.NTables.VA.NoRows = 3 Then ErrMsg += vbCrLf + "Value Added Rows is expected to be 3 (EC,GOS,T)"
        If Not BeaDat.FinDem.NoRows = NoUseRows Then ErrMsg += vbCrLf + String.Format("Final Demand Rows ({0}) do not match Use Rows({1})", BeaDat.FinDem.NoRows, NoUseRows)
        Return ErrMsg
    End Function

    ''' <summary>
    ''' Only references are kept; the load methods write into these same objects, so the caller sees
    ''' the loaded tables through them.
    ''' </summary>
    Public Sub New(ByVal BeaDat As BEAData, ByRef worksum As SummaryDat)
        Me.BeaDat = BeaDat
        Me.worksum = worksum

    End Sub
    ''' <summary>
    ''' Writes a GZip-decompressed copy of inFilePath to outFilePath, creating or overwriting the
    ''' output file.
    ''' </summary>
    Private Sub Decompress(inFilePath As String, outFilePath As String)

        Dim fileToDecompress As System.IO.FileInfo = New System.IO.FileInfo(inFilePath)
        Using originalFileStream As IO.FileStream = fileToDecompress.OpenRead()
            Using decompressedFileStream As IO.FileStream = IO.File.Create(outFilePath)
                Using decompressionStream As System.IO.Compression.GZipStream = New System.IO.Compression.GZipStream(originalFileStream, System.IO.Compression.CompressionMode.Decompress)
                    ' The buffer, one byte longer than the compressed file, only sets the chunk
                    ' size; reading repeats until Read returns 0, so output larger than the buffer
                    ' is still fully written.
                    Dim buffer(originalFileStream.Length) As Byte
                    Dim numRead As Integer = decompressionStream.Read(buffer, 0, buffer.Length)
                    Do While numRead <> 0
                        decompressedFileStream.Write(buffer, 0, numRead)
                        numRead = decompressionStream.Read(buffer, 0, buffer.Length)
                    Loop
                    decompressionStream.Close()
                End Using

                decompressedFileStream.Close()
            End Using
            originalFileStream.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Raises each character code by 7 with the Mid statement, so "A" (65) becomes "H" (72);
    ''' Decrypt undoes it.
    ''' </summary>
    Public Function Encrypt(ByVal strInput As String) As String
        Dim lastPos As Integer
        Dim strResult As String
        Dim lShift As Integer
        strResult = strInput
        lShift = 7
        For lastPos = 1 To Len(strInput)
            Mid(strResult, lastPos, 1) = Chr(Asc(Mid(strResult, lastPos, 1)) + lShift)
        Next
        Encrypt = strResult
    End Function

    ''' <summary>
    ''' Lowers each character code by 7, the inverse of Encrypt: "H" (72) becomes "A" (65).
    ''' </summary>
    Public Function Decrypt(ByVal strInput As String) As String
        Dim lastPos As Integer
        Dim strResult As String
        Dim lShift As Integer
        strResult = strInput
        lShift = 7
        For lastPos = 1 To Len(strInput)
            Mid(strResult, lastPos, 1) = Chr(Asc(Mid(strResult, lastPos, 1)) - lShift)
        Next
        Decrypt = strResult
    End Function


End Class
