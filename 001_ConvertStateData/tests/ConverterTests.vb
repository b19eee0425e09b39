Imports System.IO
Imports NPOI.HSSF.UserModel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ConverterTests
    Private Shared ReadOnly Codes As String() = New Form1().StateCodes
    Private Shared Messages As Integer

    ''' <summary>
    ''' A workbook with a USA sheet and a sheet per state. Row 1 and column A stay empty; each
    ''' other cell holds its sheet number times 10000 plus its row times 100 plus its column
    ''' (B8 on USA is 801, C2 on AL is 10202).
    ''' </summary>
    Private Shared Function MakeWorkbook(ByVal path As String) As String
        Dim wb As New HSSFWorkbook
        Dim sheets = {"USA"}.Concat(Codes).ToArray
        For k As Integer = 0 To sheets.Length - 1
            Dim sh = wb.CreateSheet(sheets(k))
            For r As Integer = 1 To If(k = 0, 228, 81)
                Dim row = sh.CreateRow(r)
                For c As Integer = 1 To 71
                    row.CreateCell(c).SetCellValue(k * 10000 + (r + 1) * 100 + c)
                Next
            Next
        Next
        Using s = File.Create(path)
            wb.Write(s)
        End Using
        Return path
    End Function

    ''' <summary>
    ''' Starts Form1 as the program does and answers its boxes: the kind of workbook, then the
    ''' file; any other box (a message) is closed.
    ''' </summary>
    Private Shared Function Convert(ByVal regional As Boolean?, ByVal path As String) As Form1
        Messages = 0
        Dim f As New Form1
        Modal.WhileModal(Sub(box)
                             If box Is f Then
                             ElseIf TypeOf box Is firstForm Then
                                 Dim ff As firstForm = box
                                 If regional Is Nothing Then ff.cmdCancel.PerformClick() : Return
                                 ff.rbDemo.Checked = Not regional
                                 ff.cmdOK.PerformClick()
                             ElseIf box.Text Like "*Workspace*" Then
                                 Modal.ChooseFile(box, path)
                             Else
                                 Messages += 1
                                 box.Close()
                             End If
                         End Sub, Sub() f.Show())
        Return f
    End Function

    <Fact>
    Public Sub RegionalWorkbookGivesTheYearWithNationalTablesAndEveryState()
        Dim dir = Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "conv" & Now.Ticks)).FullName
        Environment.CurrentDirectory = dir
        MakeWorkbook(IO.Path.Combine(dir, "RegionalData2005.xls"))
        ' The chosen file gives only the year.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath, "out2005.xls")
        File.WriteAllText(path, "")
        Dim t As String = Convert(True, path).rtb.Text
        Assert.Contains("<value 2005>", t)
        Assert.Contains("<tableVA>", t)
        Assert.Matches("<tableVA>\s*801\t802\t803", t)
        Assert.Contains("</tableVA>", t)
        Assert.Equal(51, t.Split({"<state>"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("<value WY>", t)
        Assert.Contains("10202", t)
        Assert.Contains("</year>", t)
    End Sub

    <Fact>
    Public Sub DemoWorkbookGivesItsYearBlock()
        Dim dir = Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "demo" & Now.Ticks)).FullName
        Dim path = MakeWorkbook(IO.Path.Combine(dir, "2007_USA.xls"))
        Dim t As String = Convert(False, path).rtb.Text
        Assert.Contains("<value 2007>", t)
        Assert.Matches("<tableVA>\s*801\t802", t)
        Assert.Contains("<value WY>", t)
        Assert.Contains("</year>", t)
        ' Another conversion in the same run fills the state names again.
        Assert.Equal(t, Convert(False, path).rtb.Text)
    End Sub

    <Fact>
    Public Sub CancelLeavesOnlyTheHeaderLine()
        Dim f = Convert(Nothing, "")
        Assert.Equal("# 2147483647", f.rtb.Text.Trim)
    End Sub

    <Fact>
    Public Sub SaveDataWritesTheTextAsShown()
        Dim f = Convert(Nothing, "")
        f.rtb.Text = "# edited" & vbCrLf & "<year>"
        Dim path = IO.Path.Combine(IO.Path.GetTempPath, "conv" & Now.Ticks & ".dat")
        Modal.WhileModal(Sub(box) Modal.ChooseFile(box, path), Sub() f.Button1.PerformClick())
        Assert.Equal(f.rtb.Text, File.ReadAllText(path))
    End Sub

    <Fact>
    Public Sub AMissingStateSheetIsReportedAndStopsTheRun()
        Dim dir = Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "miss" & Now.Ticks)).FullName
        Dim wb As New HSSFWorkbook
        wb.CreateSheet("USA").CreateRow(7).CreateCell(1).SetCellValue(5)
        Dim path = IO.Path.Combine(dir, "2007_USA.xls")
        Using s = File.Create(path)
            wb.Write(s)
        End Using
        Dim f = Convert(False, path)
        ' The file name, then the error (message and details).
        Assert.Equal(2, Messages)
        Assert.Contains("<statedata>", f.rtb.Text)
        Assert.DoesNotContain("</year>", f.rtb.Text)
    End Sub
End Class
