' Stand-in for the Jet OLE DB provider (a Windows DLL) that the converter reads Excel .xls
' workbooks through. Only the members it calls: ranges such as [USA$B8:BR8] come back as Jet
' gives them with HDR=NO, one DataTable row per sheet row and one column per range column,
' empty cells as DBNull. The workbook is read with the ExcelDataReader package.
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Public Class OleDbConnection
    Private ReadOnly fileName As String
    Friend Sheets As Dictionary(Of String, List(Of Object()))

    ''' <summary>
    ''' Takes the workbook from the Data Source of the connection string.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        fileName = Regex.Match(connectionString, "Data Source='?([^';]*)").Groups(1).Value.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Sub

    Public Sub Open()
        Sheets = New Dictionary(Of String, List(Of Object()))(StringComparer.OrdinalIgnoreCase)
        Using s = IO.File.OpenRead(fileName), r = ExcelReaderFactory.CreateReader(s)
            Do
                Dim rows As New List(Of Object())
                While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    For c As Integer = 0 To row.Length - 1
                        row(c) = r.GetValue(c)
                    Next
                    rows.Add(row)
                End While
                Sheets(r.Name) = rows
            Loop While r.NextResult()
        End Using
    End Sub

    Public Sub Close()
        Sheets = Nothing
    End Sub
End Class

Public Class OleDbCommand
    Public Property CommandText As String
End Class

Public Class OleDbDataAdapter
    Implements IDisposable
    Public ReadOnly SelectCommand As New OleDbCommand
    Private ReadOnly connection As OleDbConnection

    Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
        SelectCommand.CommandText = sql
        connection = conn
    End Sub

    ''' <summary>
    ''' Adds the rows of the range named in "SELECT * FROM [Sheet$A1:B2]" to dt.
    ''' </summary>
    Public Function Fill(ByVal dt As DataTable) As Integer
        Dim m = Regex.Match(SelectCommand.CommandText, "\[(.+)\$([A-Z]+)(\d+):([A-Z]+)(\d+)\]")
        Dim rows As List(Of Object()) = Nothing
        If Not m.Success OrElse Not connection.Sheets.TryGetValue(m.Groups(1).Value, rows) Then
            Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & m.Groups(1).Value & "$'.")
        End If
        Dim c1 As Integer = ColumnIndex(m.Groups(2).Value), c2 As Integer = ColumnIndex(m.Groups(4).Value)
        Dim r1 As Integer = CInt(m.Groups(3).Value), r2 As Integer = CInt(m.Groups(5).Value)
        For c As Integer = dt.Columns.Count To c2 - c1
            dt.Columns.Add("F" & (c + 1), GetType(Object))
        Next
        For r As Integer = r1 - 1 To r2 - 1
            Dim values(c2 - c1) As Object
            For c As Integer = c1 To c2
                Dim v As Object = Nothing
                If r < rows.Count AndAlso c < rows(r).Length Then v = rows(r)(c)
                values(c - c1) = If(v, DBNull.Value)
            Next
            dt.Rows.Add(values)
        Next
        Return r2 - r1 + 1
    End Function

    ' "A" is 0, "Z" 25, "AA" 26.
    Private Shared Function ColumnIndex(ByVal letters As String) As Integer
        Dim n As Integer = 0
        For Each ch As Char In letters
            n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
        Next
        Return n - 1
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
