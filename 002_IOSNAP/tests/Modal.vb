''' <summary>
''' Answers the modal boxes a job opens, as a user would, so no test waits on one.
''' </summary>
Public Module Modal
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
