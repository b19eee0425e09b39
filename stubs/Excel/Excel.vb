' Stand-in for the Microsoft.Office.Interop.Excel types that FloatingWindow automates, with no
' Excel here: the members it calls, writing a real .xlsx workbook through the EPPlus package.
Imports OfficeOpenXml

Namespace Global.Microsoft.Office.Interop.Excel
    <Global.System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Workbooks As New Workbooks
        ''' <summary>
        ''' Does nothing in this stub, while Excel's Quit closes the Excel application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Package As New ExcelPackage
        Public ReadOnly Worksheets As Sheets
        Public Sub New()
            Worksheets = New Sheets(Me)
            Worksheets.Add()
        End Sub
        Public Sub SaveAs(ByVal Filename As String)
            Package.SaveAs(New IO.FileInfo(Filename))
        End Sub
        Public Sub Close()
            Package.Dispose()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly book As Workbook
        Friend Sub New(ByVal b As Workbook)
            book = b
        End Sub
        ''' <summary>
        ''' Sheets(1) is the first sheet.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Object
            Get
                Return New Worksheet(book.Package.Workbook.Worksheets(Index))
            End Get
        End Property
        ''' <summary>
        ''' A new sheet, placed before the given one when there is one.
        ''' </summary>
        Public Function Add(Optional ByVal Before As Object = Nothing) As Object
            Dim all = book.Package.Workbook.Worksheets
            Dim ws = all.Add("Sheet" & (all.Count + 1))
            ' Without Before the sheet is appended last in this stub, while Excel inserts it
            ' before the active sheet.
            If Before IsNot Nothing Then all.MoveBefore(ws.Name, CType(Before, Worksheet).Name)
            Return New Worksheet(ws)
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly sheet As ExcelWorksheet
        Friend Sub New(ByVal ws As ExcelWorksheet)
            sheet = ws
        End Sub
        Public Property Name As String
            Get
                Return sheet.Name
            End Get
            Set(value As String)
                sheet.Name = value
            End Set
        End Property
        Public Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Object
            Get
                Return New Range(sheet.Cells(RowIndex, ColumnIndex))
            End Get
            Set(value As Object)
                sheet.Cells(RowIndex, ColumnIndex).Value = value
            End Set
        End Property
    End Class

    Public Class Range
        Private ReadOnly cell As ExcelRange
        Friend Sub New(ByVal c As ExcelRange)
            cell = c
        End Sub
        Public Property Value As Object
            Get
                Return cell.Value
            End Get
            Set(value As Object)
                cell.Value = value
            End Set
        End Property
    End Class
End Namespace
