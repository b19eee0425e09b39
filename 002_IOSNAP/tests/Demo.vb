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

End Module
