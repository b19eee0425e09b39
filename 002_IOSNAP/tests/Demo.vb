Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The demo data file that ships with the program, loaded as the program loads it.
''' </summary>
Public Module Demo
    Public ReadOnly Path As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Demo2012.dat")

    Public Function Load() As BEAData
        Call New GenDataStatus().Initiate()
        Dim p As New String2Beadata
        Dim b As BEAData = p.String2B(File.ReadAllText(Path))
        Assert.True(p.isSuccess)
        Return b
    End Function

    ''' <summary>
    ''' The main window the other forms reach through frmMain, with the demo data open.
    ''' </summary>
    Public Function MainWindow() As frmMain
        ' TabContent loads background.jpg from the working folder, as the program does.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim f As frmMain = IOSNAP.My.MyProject.Forms.frmMain
        Call New GenDataStatus().Initiate()
        Assert.True(f.OpenFile(Path))
        Return f
    End Function

    ''' <summary>
    ''' Runs act; any modal box it opens (a form that was not open before) is handed to answer.
    ''' </summary>
    Public Sub WhileModal(ByVal answer As Action(Of Form), ByVal act As Action)
        Dim before = Application.OpenForms.Cast(Of Form).ToList
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each o As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If Not before.Contains(o) Then answer(o)
                               Next
                           End Sub
        t.Start()
        act()
        t.Stop()
    End Sub

    ''' <summary>
    ''' Answers a file dialog: types the path as the file name and presses its Open/Save button.
    ''' </summary>
    Public Sub ChooseFile(ByVal box As Form, ByVal path As String)
        Dim all = AllControls(box).ToList
        all.First(Function(c) c.GetType Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList).Text = path
        DirectCast(all.First(Function(c) TypeOf c Is Button AndAlso (c.Text Like "*Save*" Or c.Text Like "*Open*")), Button).PerformClick()
    End Sub
    Public Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function
End Module
